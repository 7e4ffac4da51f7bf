Partial Class ucAlmacen
    Inherits System.Windows.Forms.UserControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAlmacen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtAlmacen = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.TabAlmacen = New System.Windows.Forms.TabControl()
        Me.TabDatosPersonales = New System.Windows.Forms.TabPage()
        Me.lblPersonaFM = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.dtpFechaDeInicio = New System.Windows.Forms.DateTimePicker()
        Me.txtContacto = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtPaginaWeb = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkMostrarACO = New System.Windows.Forms.CheckBox()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtPrefijo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLada = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMovil = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtListaSeleccionada = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.clbListaDePrecios = New System.Windows.Forms.CheckedListBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pbLogotipo = New System.Windows.Forms.PictureBox()
        Me.btnImagenDeArchivo = New System.Windows.Forms.Button()
        Me.btnQuitarImagen = New System.Windows.Forms.Button()
        Me.txtEMail2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtEMail1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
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
        Me.TabConsecutivos = New System.Windows.Forms.TabPage()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.txtSerieRetenciones = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.txtConsecutivoRetenciones = New System.Windows.Forms.TextBox()
        Me.txtSerieTraslados = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.txtConsecutivoTraslados = New System.Windows.Forms.TextBox()
        Me.txtSerieCDP = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.txtConsecutivoCDP = New System.Windows.Forms.TextBox()
        Me.txtSerieNDC = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.txtConsecutivoNDC = New System.Windows.Forms.TextBox()
        Me.txtSerieFacturas = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.txtConsecutivoFacturas = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtDevolucionesProveedor = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtConsecutivoVentas = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtConsecutivoTraspasos = New System.Windows.Forms.TextBox()
        Me.txtConsecutivoPedidos = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtConsecutivoCotizaciones = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TabConfiguracion = New System.Windows.Forms.TabPage()
        Me.dgvCuentasBancarias = New System.Windows.Forms.DataGridView()
        Me.dgvRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvClaveDeBanco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBanco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvRFC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBorrar = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnAgregarCuentas = New System.Windows.Forms.Button()
        Me.lblAnchoTicketMM = New System.Windows.Forms.Label()
        Me.lblAnchoTicket = New System.Windows.Forms.Label()
        Me.chkAnchoTicket = New System.Windows.Forms.CheckBox()
        Me.chkCotizacionHT = New System.Windows.Forms.CheckBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.btnBuscarRDeRA = New System.Windows.Forms.Button()
        Me.btnBuscarRDeR = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtGrupoQueAutorizaModificacionDePrecio = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.chkRequiereAutorizacionParaModificacionDePrecio = New System.Windows.Forms.CheckBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtPuntosNivelSecundario = New System.Windows.Forms.TextBox()
        Me.txtPuntosNivelPrimario = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtPesosNivelSecundario = New System.Windows.Forms.TextBox()
        Me.txtPesosNivelPrimario = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.chkManejarSistemaDePuntos = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtUsuariosCajas = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtUsuariosAdministracion = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.chkFacturasEnFormaContinua = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtRutaDeReportesAlterna = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtRutaDeReportes = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TabProductos = New System.Windows.Forms.TabPage()
        Me.btnBorrarCdMSalidaProductos = New System.Windows.Forms.Button()
        Me.cboCdMSalidaProductos = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkDctoModEnLaVenta = New System.Windows.Forms.CheckBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.chkAplTeniendoAdeudo = New System.Windows.Forms.CheckBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.chkDctoPorCliente = New System.Windows.Forms.CheckBox()
        Me.chkAplSobreOtrasPromociones = New System.Windows.Forms.CheckBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.chkVerDctosEnCapDeFact = New System.Windows.Forms.CheckBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.chkModificarExCatDeProd = New System.Windows.Forms.CheckBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.btnBorrarCdMEntradaProductos = New System.Windows.Forms.Button()
        Me.cboCdMEntradaProductos = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TabVentas = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtContraseña = New System.Windows.Forms.TextBox()
        Me.txtVerificaContraseña = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.btnBorraTdDEntradaVentas = New System.Windows.Forms.Button()
        Me.cboTdDEntradaVentas = New System.Windows.Forms.ComboBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.btnBorraCdMEntradaVentas = New System.Windows.Forms.Button()
        Me.cboCdMEntradaVentas = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.btnBorraTdDSalidaVentas = New System.Windows.Forms.Button()
        Me.cboTdDSalidaVentas = New System.Windows.Forms.ComboBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.btnBorraCdMSalidaVentas = New System.Windows.Forms.Button()
        Me.cboCdMSalidaVentas = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.TabInventarios = New System.Windows.Forms.TabPage()
        Me.btnBorraTdDInvFisico = New System.Windows.Forms.Button()
        Me.cboTdDInvFisico = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.btnBorraCdMSalidaInvFisico = New System.Windows.Forms.Button()
        Me.cboCdMSalidaInvFisico = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.btnBorraCdMEntradaInvFisico = New System.Windows.Forms.Button()
        Me.cboCdMEntradaInvFisico = New System.Windows.Forms.ComboBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TabTraspasos = New System.Windows.Forms.TabPage()
        Me.chkTraspasos = New System.Windows.Forms.CheckBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.btnBorraTdDEntradaTraspaso = New System.Windows.Forms.Button()
        Me.cboTdDEntradaTraspaso = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.btnBorraCdMEntradaTraspaso = New System.Windows.Forms.Button()
        Me.cboCdMEntradaTraspaso = New System.Windows.Forms.ComboBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.btnBorraTdDSalidaTraspaso = New System.Windows.Forms.Button()
        Me.cboTdDSalidaTraspaso = New System.Windows.Forms.ComboBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.btnBorraCdMSalidaTraspaso = New System.Windows.Forms.Button()
        Me.cboCdMSalidaTraspaso = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TabVarios = New System.Windows.Forms.TabPage()
        Me.txtDecimalesEnCapturaDeFacturas = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtPuertoMiniPrinter = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtDecimalesEnPU = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.txtBorrarMiniprinter = New System.Windows.Forms.Button()
        Me.txtMiniprinter = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.txtPuertoImpresoraDeReportes = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.btnBorrarImpresoraDeReportes = New System.Windows.Forms.Button()
        Me.txtImpresoraDeReportes = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.rbtnUltimoPrecioDeCompra = New System.Windows.Forms.RadioButton()
        Me.rbtnUEPS = New System.Windows.Forms.RadioButton()
        Me.rbtnPEPS = New System.Windows.Forms.RadioButton()
        Me.rbtnPromedioPonderado = New System.Windows.Forms.RadioButton()
        Me.txtLeyendaNdC = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.txtMembreteNdC = New System.Windows.Forms.TextBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txtVigenciaCotizaciones = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.txtLeyendaCotizaciones = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.txtMembreteCotizaciones = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TabSAT = New System.Windows.Forms.TabPage()
        Me.txtNombreArchivoPFX = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.btnQuitarArchivoPFX = New System.Windows.Forms.Button()
        Me.btnCargarArchivoPFX = New System.Windows.Forms.Button()
        Me.txtArchivoPFX = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.txtRegimenFiscal = New System.Windows.Forms.TextBox()
        Me.btnBuscarRegimen = New System.Windows.Forms.Button()
        Me.txtRFCCteGenerico = New System.Windows.Forms.TextBox()
        Me.txtNombreCteGenerico = New System.Windows.Forms.TextBox()
        Me.btnBuscarCteGenerico = New System.Windows.Forms.Button()
        Me.txtClienteGenerico = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txtRegimen = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btnBuscarRutaLOGS = New System.Windows.Forms.Button()
        Me.txtRutaLOGS = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.btnBuscarRutaXML = New System.Windows.Forms.Button()
        Me.txtRutaXML = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btnBuscarRutaPDF = New System.Windows.Forms.Button()
        Me.txtRutaPDF = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.btnValidaEmitirFacturas = New System.Windows.Forms.Button()
        Me.btnQuitarNumeroCer = New System.Windows.Forms.Button()
        Me.txtNombreArchivoCer = New System.Windows.Forms.TextBox()
        Me.txtNombreArchivoKey = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.btnBuscarRutaUtilerias = New System.Windows.Forms.Button()
        Me.txtRutaUtilerias = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.btnQuitarArchivoCer = New System.Windows.Forms.Button()
        Me.btnCargarArchivoCer = New System.Windows.Forms.Button()
        Me.txtArchivoCer = New System.Windows.Forms.TextBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.btnBuscarNumeroDeCertificado = New System.Windows.Forms.Button()
        Me.txtNumeroDeCertificado = New System.Windows.Forms.TextBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.btnQuitarArchivoKey = New System.Windows.Forms.Button()
        Me.btnCargarArchivoKey = New System.Windows.Forms.Button()
        Me.txtArchivoKey = New System.Windows.Forms.TextBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.TabTimbresSAT = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.tbCliente = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.fgTimbres = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.chkActivo = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkExpedidor = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtFechaDeActualizacion = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnNuevo = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabAlmacen.SuspendLayout()
        Me.TabDatosPersonales.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pbLogotipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabConsecutivos.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.TabConfiguracion.SuspendLayout()
        CType(Me.dgvCuentasBancarias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabProductos.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabVentas.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabInventarios.SuspendLayout()
        Me.TabTraspasos.SuspendLayout()
        Me.TabVarios.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabSAT.SuspendLayout()
        Me.TabTimbresSAT.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.fgTimbres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAlmacen
        '
        Me.txtAlmacen.Location = New System.Drawing.Point(71, 9)
        Me.txtAlmacen.Name = "txtAlmacen"
        Me.txtAlmacen.Size = New System.Drawing.Size(84, 20)
        Me.txtAlmacen.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Almacen"
        '
        'btnBuscar
        '
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(156, 9)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscar.TabIndex = 2
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Location = New System.Drawing.Point(193, 9)
        Me.txtNombre.MaxLength = 254
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(487, 20)
        Me.txtNombre.TabIndex = 3
        '
        'TabAlmacen
        '
        Me.TabAlmacen.Controls.Add(Me.TabDatosPersonales)
        Me.TabAlmacen.Controls.Add(Me.TabConsecutivos)
        Me.TabAlmacen.Controls.Add(Me.TabConfiguracion)
        Me.TabAlmacen.Controls.Add(Me.TabProductos)
        Me.TabAlmacen.Controls.Add(Me.TabVentas)
        Me.TabAlmacen.Controls.Add(Me.TabInventarios)
        Me.TabAlmacen.Controls.Add(Me.TabTraspasos)
        Me.TabAlmacen.Controls.Add(Me.TabVarios)
        Me.TabAlmacen.Controls.Add(Me.TabSAT)
        Me.TabAlmacen.Controls.Add(Me.TabTimbresSAT)
        Me.TabAlmacen.Location = New System.Drawing.Point(5, 33)
        Me.TabAlmacen.Name = "TabAlmacen"
        Me.TabAlmacen.SelectedIndex = 0
        Me.TabAlmacen.Size = New System.Drawing.Size(751, 534)
        Me.TabAlmacen.TabIndex = 4
        '
        'TabDatosPersonales
        '
        Me.TabDatosPersonales.Controls.Add(Me.lblPersonaFM)
        Me.TabDatosPersonales.Controls.Add(Me.Label27)
        Me.TabDatosPersonales.Controls.Add(Me.dtpFechaDeInicio)
        Me.TabDatosPersonales.Controls.Add(Me.txtContacto)
        Me.TabDatosPersonales.Controls.Add(Me.Label23)
        Me.TabDatosPersonales.Controls.Add(Me.txtPaginaWeb)
        Me.TabDatosPersonales.Controls.Add(Me.Label19)
        Me.TabDatosPersonales.Controls.Add(Me.GroupBox4)
        Me.TabDatosPersonales.Controls.Add(Me.GroupBox3)
        Me.TabDatosPersonales.Controls.Add(Me.GroupBox1)
        Me.TabDatosPersonales.Controls.Add(Me.txtEstado)
        Me.TabDatosPersonales.Controls.Add(Me.Label24)
        Me.TabDatosPersonales.Controls.Add(Me.GroupBox2)
        Me.TabDatosPersonales.Controls.Add(Me.txtEMail2)
        Me.TabDatosPersonales.Controls.Add(Me.Label17)
        Me.TabDatosPersonales.Controls.Add(Me.txtEMail1)
        Me.TabDatosPersonales.Controls.Add(Me.Label16)
        Me.TabDatosPersonales.Controls.Add(Me.txtCodigoPostal)
        Me.TabDatosPersonales.Controls.Add(Me.Label13)
        Me.TabDatosPersonales.Controls.Add(Me.txtPais)
        Me.TabDatosPersonales.Controls.Add(Me.Label12)
        Me.TabDatosPersonales.Controls.Add(Me.txtMunicipio)
        Me.TabDatosPersonales.Controls.Add(Me.Label11)
        Me.TabDatosPersonales.Controls.Add(Me.txtReferencia)
        Me.TabDatosPersonales.Controls.Add(Me.Label10)
        Me.TabDatosPersonales.Controls.Add(Me.txtLocalidad)
        Me.TabDatosPersonales.Controls.Add(Me.Label9)
        Me.TabDatosPersonales.Controls.Add(Me.txtColonia)
        Me.TabDatosPersonales.Controls.Add(Me.Label8)
        Me.TabDatosPersonales.Controls.Add(Me.txtNoInterior)
        Me.TabDatosPersonales.Controls.Add(Me.Label7)
        Me.TabDatosPersonales.Controls.Add(Me.txtNoExterior)
        Me.TabDatosPersonales.Controls.Add(Me.Label6)
        Me.TabDatosPersonales.Controls.Add(Me.txtCalle)
        Me.TabDatosPersonales.Controls.Add(Me.Label5)
        Me.TabDatosPersonales.Controls.Add(Me.txtRFC)
        Me.TabDatosPersonales.Controls.Add(Me.Label3)
        Me.TabDatosPersonales.Location = New System.Drawing.Point(4, 22)
        Me.TabDatosPersonales.Name = "TabDatosPersonales"
        Me.TabDatosPersonales.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDatosPersonales.Size = New System.Drawing.Size(743, 508)
        Me.TabDatosPersonales.TabIndex = 0
        Me.TabDatosPersonales.Text = "Generales"
        Me.TabDatosPersonales.UseVisualStyleBackColor = True
        '
        'lblPersonaFM
        '
        Me.lblPersonaFM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPersonaFM.Location = New System.Drawing.Point(186, 8)
        Me.lblPersonaFM.Name = "lblPersonaFM"
        Me.lblPersonaFM.Size = New System.Drawing.Size(178, 15)
        Me.lblPersonaFM.TabIndex = 36
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(4, 486)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 13)
        Me.Label27.TabIndex = 32
        Me.Label27.Text = "Fecha de Inicio"
        '
        'dtpFechaDeInicio
        '
        Me.dtpFechaDeInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaDeInicio.Location = New System.Drawing.Point(102, 480)
        Me.dtpFechaDeInicio.Name = "dtpFechaDeInicio"
        Me.dtpFechaDeInicio.Size = New System.Drawing.Size(121, 20)
        Me.dtpFechaDeInicio.TabIndex = 33
        '
        'txtContacto
        '
        Me.txtContacto.Location = New System.Drawing.Point(62, 367)
        Me.txtContacto.MaxLength = 150
        Me.txtContacto.Name = "txtContacto"
        Me.txtContacto.Size = New System.Drawing.Size(487, 20)
        Me.txtContacto.TabIndex = 25
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 370)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(50, 13)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Contacto"
        '
        'txtPaginaWeb
        '
        Me.txtPaginaWeb.Location = New System.Drawing.Point(62, 393)
        Me.txtPaginaWeb.MaxLength = 150
        Me.txtPaginaWeb.Name = "txtPaginaWeb"
        Me.txtPaginaWeb.Size = New System.Drawing.Size(487, 20)
        Me.txtPaginaWeb.TabIndex = 27
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(4, 396)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 13)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = "http://"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkMostrarACO)
        Me.GroupBox4.Controls.Add(Me.txtObservaciones)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.txtPrefijo)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Location = New System.Drawing.Point(210, 240)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(339, 121)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Varios"
        '
        'chkMostrarACO
        '
        Me.chkMostrarACO.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkMostrarACO.AutoSize = True
        Me.chkMostrarACO.Location = New System.Drawing.Point(195, 13)
        Me.chkMostrarACO.Name = "chkMostrarACO"
        Me.chkMostrarACO.Size = New System.Drawing.Size(31, 23)
        Me.chkMostrarACO.TabIndex = 3
        Me.chkMostrarACO.Text = "No"
        Me.chkMostrarACO.UseVisualStyleBackColor = True
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(6, 54)
        Me.txtObservaciones.MaxLength = 100
        Me.txtObservaciones.Multiline = True
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.Size = New System.Drawing.Size(327, 59)
        Me.txtObservaciones.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(122, 38)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Observaciones"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(122, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Mostrar ACO"
        '
        'txtPrefijo
        '
        Me.txtPrefijo.Location = New System.Drawing.Point(58, 15)
        Me.txtPrefijo.MaxLength = 15
        Me.txtPrefijo.Name = "txtPrefijo"
        Me.txtPrefijo.Size = New System.Drawing.Size(58, 20)
        Me.txtPrefijo.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(36, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Prefijo"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtFax)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtLada)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtMovil)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.txtTelefono)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 240)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(201, 121)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Telefonía"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(59, 97)
        Me.txtFax.MaxLength = 15
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(135, 20)
        Me.txtFax.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Fax"
        '
        'txtLada
        '
        Me.txtLada.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLada.Location = New System.Drawing.Point(59, 16)
        Me.txtLada.MaxLength = 10
        Me.txtLada.Name = "txtLada"
        Me.txtLada.Size = New System.Drawing.Size(46, 20)
        Me.txtLada.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Lada"
        '
        'txtMovil
        '
        Me.txtMovil.Location = New System.Drawing.Point(59, 71)
        Me.txtMovil.MaxLength = 15
        Me.txtMovil.Name = "txtMovil"
        Me.txtMovil.Size = New System.Drawing.Size(135, 20)
        Me.txtMovil.TabIndex = 5
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 74)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(32, 13)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Móvil"
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(59, 45)
        Me.txtTelefono.MaxLength = 15
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(135, 20)
        Me.txtTelefono.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Teléfono"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtListaSeleccionada)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.clbListaDePrecios)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Location = New System.Drawing.Point(563, 224)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 276)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        '
        'txtListaSeleccionada
        '
        Me.txtListaSeleccionada.BackColor = System.Drawing.SystemColors.Window
        Me.txtListaSeleccionada.Location = New System.Drawing.Point(134, 16)
        Me.txtListaSeleccionada.Name = "txtListaSeleccionada"
        Me.txtListaSeleccionada.ReadOnly = True
        Me.txtListaSeleccionada.Size = New System.Drawing.Size(36, 20)
        Me.txtListaSeleccionada.TabIndex = 1
        Me.txtListaSeleccionada.TabStop = False
        Me.txtListaSeleccionada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 19)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 13)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Lista seleccionada:"
        '
        'clbListaDePrecios
        '
        Me.clbListaDePrecios.FormattingEnabled = True
        Me.clbListaDePrecios.Location = New System.Drawing.Point(9, 57)
        Me.clbListaDePrecios.Name = "clbListaDePrecios"
        Me.clbListaDePrecios.Size = New System.Drawing.Size(161, 199)
        Me.clbListaDePrecios.TabIndex = 3
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 41)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(86, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Listas de precios"
        '
        'txtEstado
        '
        Me.txtEstado.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtEstado.Location = New System.Drawing.Point(62, 188)
        Me.txtEstado.MaxLength = 40
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Size = New System.Drawing.Size(242, 20)
        Me.txtEstado.TabIndex = 17
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(4, 191)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 16
        Me.Label24.Text = "Estado"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pbLogotipo)
        Me.GroupBox2.Controls.Add(Me.btnImagenDeArchivo)
        Me.GroupBox2.Controls.Add(Me.btnQuitarImagen)
        Me.GroupBox2.Location = New System.Drawing.Point(563, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(173, 211)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Logotipo"
        '
        'pbLogotipo
        '
        Me.pbLogotipo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbLogotipo.Location = New System.Drawing.Point(23, 19)
        Me.pbLogotipo.Name = "pbLogotipo"
        Me.pbLogotipo.Size = New System.Drawing.Size(132, 121)
        Me.pbLogotipo.TabIndex = 37
        Me.pbLogotipo.TabStop = False
        '
        'btnImagenDeArchivo
        '
        Me.btnImagenDeArchivo.BackColor = System.Drawing.SystemColors.Control
        Me.btnImagenDeArchivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnImagenDeArchivo.Location = New System.Drawing.Point(23, 147)
        Me.btnImagenDeArchivo.Name = "btnImagenDeArchivo"
        Me.btnImagenDeArchivo.Size = New System.Drawing.Size(132, 28)
        Me.btnImagenDeArchivo.TabIndex = 0
        Me.btnImagenDeArchivo.Text = "Desde archivo"
        Me.btnImagenDeArchivo.UseVisualStyleBackColor = False
        '
        'btnQuitarImagen
        '
        Me.btnQuitarImagen.BackColor = System.Drawing.SystemColors.Control
        Me.btnQuitarImagen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuitarImagen.Location = New System.Drawing.Point(23, 176)
        Me.btnQuitarImagen.Name = "btnQuitarImagen"
        Me.btnQuitarImagen.Size = New System.Drawing.Size(132, 28)
        Me.btnQuitarImagen.TabIndex = 1
        Me.btnQuitarImagen.Text = "Quitar imagen"
        Me.btnQuitarImagen.UseVisualStyleBackColor = False
        '
        'txtEMail2
        '
        Me.txtEMail2.Location = New System.Drawing.Point(62, 445)
        Me.txtEMail2.MaxLength = 150
        Me.txtEMail2.Name = "txtEMail2"
        Me.txtEMail2.Size = New System.Drawing.Size(487, 20)
        Me.txtEMail2.TabIndex = 31
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(4, 448)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "e-mail"
        '
        'txtEMail1
        '
        Me.txtEMail1.Location = New System.Drawing.Point(62, 419)
        Me.txtEMail1.MaxLength = 150
        Me.txtEMail1.Name = "txtEMail1"
        Me.txtEMail1.Size = New System.Drawing.Size(487, 20)
        Me.txtEMail1.TabIndex = 29
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 422)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "e-mail"
        '
        'txtCodigoPostal
        '
        Me.txtCodigoPostal.Location = New System.Drawing.Point(62, 214)
        Me.txtCodigoPostal.MaxLength = 5
        Me.txtCodigoPostal.Name = "txtCodigoPostal"
        Me.txtCodigoPostal.Size = New System.Drawing.Size(46, 20)
        Me.txtCodigoPostal.TabIndex = 21
        Me.txtCodigoPostal.Text = "00000"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(4, 217)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "C.P"
        '
        'txtPais
        '
        Me.txtPais.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPais.Location = New System.Drawing.Point(356, 188)
        Me.txtPais.MaxLength = 60
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Size = New System.Drawing.Size(193, 20)
        Me.txtPais.TabIndex = 19
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(319, 191)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "País"
        '
        'txtMunicipio
        '
        Me.txtMunicipio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMunicipio.Location = New System.Drawing.Point(62, 162)
        Me.txtMunicipio.MaxLength = 60
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Size = New System.Drawing.Size(487, 20)
        Me.txtMunicipio.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(4, 165)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Municipio"
        '
        'txtReferencia
        '
        Me.txtReferencia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtReferencia.Location = New System.Drawing.Point(62, 136)
        Me.txtReferencia.MaxLength = 254
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(487, 20)
        Me.txtReferencia.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(4, 139)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Referencia"
        '
        'txtLocalidad
        '
        Me.txtLocalidad.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtLocalidad.Location = New System.Drawing.Point(62, 109)
        Me.txtLocalidad.MaxLength = 254
        Me.txtLocalidad.Name = "txtLocalidad"
        Me.txtLocalidad.Size = New System.Drawing.Size(487, 20)
        Me.txtLocalidad.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Localidad"
        '
        'txtColonia
        '
        Me.txtColonia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtColonia.Location = New System.Drawing.Point(62, 82)
        Me.txtColonia.MaxLength = 254
        Me.txtColonia.Name = "txtColonia"
        Me.txtColonia.Size = New System.Drawing.Size(487, 20)
        Me.txtColonia.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Colonia"
        '
        'txtNoInterior
        '
        Me.txtNoInterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoInterior.Location = New System.Drawing.Point(220, 57)
        Me.txtNoInterior.MaxLength = 10
        Me.txtNoInterior.Name = "txtNoInterior"
        Me.txtNoInterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoInterior.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(162, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "No. Int."
        '
        'txtNoExterior
        '
        Me.txtNoExterior.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoExterior.Location = New System.Drawing.Point(62, 57)
        Me.txtNoExterior.MaxLength = 10
        Me.txtNoExterior.Name = "txtNoExterior"
        Me.txtNoExterior.Size = New System.Drawing.Size(84, 20)
        Me.txtNoExterior.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "No. Ext."
        '
        'txtCalle
        '
        Me.txtCalle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCalle.Location = New System.Drawing.Point(62, 32)
        Me.txtCalle.MaxLength = 254
        Me.txtCalle.Name = "txtCalle"
        Me.txtCalle.Size = New System.Drawing.Size(487, 20)
        Me.txtCalle.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Calle"
        '
        'txtRFC
        '
        Me.txtRFC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRFC.Location = New System.Drawing.Point(62, 6)
        Me.txtRFC.MaxLength = 15
        Me.txtRFC.Name = "txtRFC"
        Me.txtRFC.Size = New System.Drawing.Size(119, 20)
        Me.txtRFC.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "R.F.C."
        '
        'TabConsecutivos
        '
        Me.TabConsecutivos.Controls.Add(Me.Label108)
        Me.TabConsecutivos.Controls.Add(Me.Label104)
        Me.TabConsecutivos.Controls.Add(Me.Label103)
        Me.TabConsecutivos.Controls.Add(Me.GroupBox12)
        Me.TabConsecutivos.Controls.Add(Me.Label33)
        Me.TabConsecutivos.Controls.Add(Me.txtDevolucionesProveedor)
        Me.TabConsecutivos.Controls.Add(Me.Label35)
        Me.TabConsecutivos.Controls.Add(Me.txtConsecutivoVentas)
        Me.TabConsecutivos.Controls.Add(Me.Label34)
        Me.TabConsecutivos.Controls.Add(Me.txtConsecutivoTraspasos)
        Me.TabConsecutivos.Controls.Add(Me.txtConsecutivoPedidos)
        Me.TabConsecutivos.Controls.Add(Me.Label32)
        Me.TabConsecutivos.Controls.Add(Me.txtConsecutivoCotizaciones)
        Me.TabConsecutivos.Controls.Add(Me.Label31)
        Me.TabConsecutivos.Location = New System.Drawing.Point(4, 22)
        Me.TabConsecutivos.Name = "TabConsecutivos"
        Me.TabConsecutivos.Padding = New System.Windows.Forms.Padding(3)
        Me.TabConsecutivos.Size = New System.Drawing.Size(743, 508)
        Me.TabConsecutivos.TabIndex = 1
        Me.TabConsecutivos.Text = "Consecutivos"
        Me.TabConsecutivos.UseVisualStyleBackColor = True
        '
        'Label108
        '
        Me.Label108.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.ForeColor = System.Drawing.Color.Red
        Me.Label108.Location = New System.Drawing.Point(89, 296)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(474, 38)
        Me.Label108.TabIndex = 43
        Me.Label108.Text = "Si necesita ayuda, llame a su Administrador de sistemas."
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label104
        '
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.ForeColor = System.Drawing.Color.Red
        Me.Label104.Location = New System.Drawing.Point(89, 258)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(474, 38)
        Me.Label104.TabIndex = 42
        Me.Label104.Text = "Tenga cuidado de no caer en duplicidad de consecutivos, ya que puede provocar daño" & _
    "s en su información."
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label103
        '
        Me.Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.ForeColor = System.Drawing.Color.Red
        Me.Label103.Location = New System.Drawing.Point(7, 235)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(603, 23)
        Me.Label103.TabIndex = 41
        Me.Label103.Text = "Advertencias: Realice la modificación de consecutivos cuando NADIE esté utilizando" & _
    " el sistema."
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.txtSerieRetenciones)
        Me.GroupBox12.Controls.Add(Me.Label94)
        Me.GroupBox12.Controls.Add(Me.Label95)
        Me.GroupBox12.Controls.Add(Me.txtConsecutivoRetenciones)
        Me.GroupBox12.Controls.Add(Me.txtSerieTraslados)
        Me.GroupBox12.Controls.Add(Me.Label90)
        Me.GroupBox12.Controls.Add(Me.Label93)
        Me.GroupBox12.Controls.Add(Me.txtConsecutivoTraslados)
        Me.GroupBox12.Controls.Add(Me.txtSerieCDP)
        Me.GroupBox12.Controls.Add(Me.Label84)
        Me.GroupBox12.Controls.Add(Me.Label85)
        Me.GroupBox12.Controls.Add(Me.txtConsecutivoCDP)
        Me.GroupBox12.Controls.Add(Me.txtSerieNDC)
        Me.GroupBox12.Controls.Add(Me.Label82)
        Me.GroupBox12.Controls.Add(Me.Label83)
        Me.GroupBox12.Controls.Add(Me.txtConsecutivoNDC)
        Me.GroupBox12.Controls.Add(Me.txtSerieFacturas)
        Me.GroupBox12.Controls.Add(Me.Label106)
        Me.GroupBox12.Controls.Add(Me.Label105)
        Me.GroupBox12.Controls.Add(Me.txtConsecutivoFacturas)
        Me.GroupBox12.Location = New System.Drawing.Point(7, 102)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(603, 130)
        Me.GroupBox12.TabIndex = 40
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Consecutivos documentos SAT (Tipo de factura)"
        '
        'txtSerieRetenciones
        '
        Me.txtSerieRetenciones.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerieRetenciones.Location = New System.Drawing.Point(506, 103)
        Me.txtSerieRetenciones.MaxLength = 254
        Me.txtSerieRetenciones.Name = "txtSerieRetenciones"
        Me.txtSerieRetenciones.Size = New System.Drawing.Size(89, 20)
        Me.txtSerieRetenciones.TabIndex = 19
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(324, 106)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(126, 13)
        Me.Label94.TabIndex = 18
        Me.Label94.Text = "Serie de Retenciones (R)"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(9, 106)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(161, 13)
        Me.Label95.TabIndex = 16
        Me.Label95.Text = "Consecutivo de Retenciones (R)"
        '
        'txtConsecutivoRetenciones
        '
        Me.txtConsecutivoRetenciones.Location = New System.Drawing.Point(225, 103)
        Me.txtConsecutivoRetenciones.MaxLength = 8
        Me.txtConsecutivoRetenciones.Name = "txtConsecutivoRetenciones"
        Me.txtConsecutivoRetenciones.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoRetenciones.TabIndex = 17
        Me.txtConsecutivoRetenciones.Text = "0"
        Me.txtConsecutivoRetenciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSerieTraslados
        '
        Me.txtSerieTraslados.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerieTraslados.Location = New System.Drawing.Point(506, 82)
        Me.txtSerieTraslados.MaxLength = 254
        Me.txtSerieTraslados.Name = "txtSerieTraslados"
        Me.txtSerieTraslados.Size = New System.Drawing.Size(89, 20)
        Me.txtSerieTraslados.TabIndex = 15
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(324, 85)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(111, 13)
        Me.Label90.TabIndex = 14
        Me.Label90.Text = "Serie de Traslados (T)"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(9, 85)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(146, 13)
        Me.Label93.TabIndex = 12
        Me.Label93.Text = "Consecutivo de Traslados (T)"
        '
        'txtConsecutivoTraslados
        '
        Me.txtConsecutivoTraslados.Location = New System.Drawing.Point(225, 82)
        Me.txtConsecutivoTraslados.MaxLength = 8
        Me.txtConsecutivoTraslados.Name = "txtConsecutivoTraslados"
        Me.txtConsecutivoTraslados.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoTraslados.TabIndex = 13
        Me.txtConsecutivoTraslados.Text = "0"
        Me.txtConsecutivoTraslados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSerieCDP
        '
        Me.txtSerieCDP.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerieCDP.Location = New System.Drawing.Point(506, 61)
        Me.txtSerieCDP.MaxLength = 254
        Me.txtSerieCDP.Name = "txtSerieCDP"
        Me.txtSerieCDP.Size = New System.Drawing.Size(89, 20)
        Me.txtSerieCDP.TabIndex = 11
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(324, 64)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(177, 13)
        Me.Label84.TabIndex = 10
        Me.Label84.Text = "Serie de Complemento de Pagos (P)"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(9, 64)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(212, 13)
        Me.Label85.TabIndex = 8
        Me.Label85.Text = "Consecutivo de Complemento de Pagos (P)"
        '
        'txtConsecutivoCDP
        '
        Me.txtConsecutivoCDP.Location = New System.Drawing.Point(225, 61)
        Me.txtConsecutivoCDP.MaxLength = 8
        Me.txtConsecutivoCDP.Name = "txtConsecutivoCDP"
        Me.txtConsecutivoCDP.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoCDP.TabIndex = 9
        Me.txtConsecutivoCDP.Text = "0"
        Me.txtConsecutivoCDP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSerieNDC
        '
        Me.txtSerieNDC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerieNDC.Location = New System.Drawing.Point(506, 40)
        Me.txtSerieNDC.MaxLength = 254
        Me.txtSerieNDC.Name = "txtSerieNDC"
        Me.txtSerieNDC.Size = New System.Drawing.Size(89, 20)
        Me.txtSerieNDC.TabIndex = 7
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(324, 43)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(144, 13)
        Me.Label82.TabIndex = 6
        Me.Label82.Text = "Serie de Notas de Crédito (E)"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(9, 43)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(179, 13)
        Me.Label83.TabIndex = 4
        Me.Label83.Text = "Consecutivo de Notas de Crédito (E)"
        '
        'txtConsecutivoNDC
        '
        Me.txtConsecutivoNDC.Location = New System.Drawing.Point(225, 40)
        Me.txtConsecutivoNDC.MaxLength = 8
        Me.txtConsecutivoNDC.Name = "txtConsecutivoNDC"
        Me.txtConsecutivoNDC.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoNDC.TabIndex = 5
        Me.txtConsecutivoNDC.Text = "0"
        Me.txtConsecutivoNDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSerieFacturas
        '
        Me.txtSerieFacturas.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerieFacturas.Location = New System.Drawing.Point(506, 19)
        Me.txtSerieFacturas.MaxLength = 254
        Me.txtSerieFacturas.Name = "txtSerieFacturas"
        Me.txtSerieFacturas.Size = New System.Drawing.Size(89, 20)
        Me.txtSerieFacturas.TabIndex = 3
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(324, 22)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(102, 13)
        Me.Label106.TabIndex = 2
        Me.Label106.Text = "Serie de Facturas (I)"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(9, 22)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(137, 13)
        Me.Label105.TabIndex = 0
        Me.Label105.Text = "Consecutivo de Facturas (I)"
        '
        'txtConsecutivoFacturas
        '
        Me.txtConsecutivoFacturas.Location = New System.Drawing.Point(225, 19)
        Me.txtConsecutivoFacturas.MaxLength = 8
        Me.txtConsecutivoFacturas.Name = "txtConsecutivoFacturas"
        Me.txtConsecutivoFacturas.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoFacturas.TabIndex = 1
        Me.txtConsecutivoFacturas.Text = "0"
        Me.txtConsecutivoFacturas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(14, 71)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(129, 13)
        Me.Label33.TabIndex = 38
        Me.Label33.Text = "Consecutivo de traspasos"
        '
        'txtDevolucionesProveedor
        '
        Me.txtDevolucionesProveedor.Location = New System.Drawing.Point(411, 42)
        Me.txtDevolucionesProveedor.MaxLength = 8
        Me.txtDevolucionesProveedor.Name = "txtDevolucionesProveedor"
        Me.txtDevolucionesProveedor.Size = New System.Drawing.Size(89, 20)
        Me.txtDevolucionesProveedor.TabIndex = 37
        Me.txtDevolucionesProveedor.Text = "0"
        Me.txtDevolucionesProveedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(262, 45)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(132, 13)
        Me.Label35.TabIndex = 36
        Me.Label35.Text = "Devoluciones a proveedor"
        '
        'txtConsecutivoVentas
        '
        Me.txtConsecutivoVentas.Location = New System.Drawing.Point(411, 16)
        Me.txtConsecutivoVentas.MaxLength = 8
        Me.txtConsecutivoVentas.Name = "txtConsecutivoVentas"
        Me.txtConsecutivoVentas.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoVentas.TabIndex = 33
        Me.txtConsecutivoVentas.Text = "0"
        Me.txtConsecutivoVentas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(262, 19)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(116, 13)
        Me.Label34.TabIndex = 32
        Me.Label34.Text = "Consecutivo de ventas"
        '
        'txtConsecutivoTraspasos
        '
        Me.txtConsecutivoTraspasos.Location = New System.Drawing.Point(163, 68)
        Me.txtConsecutivoTraspasos.MaxLength = 8
        Me.txtConsecutivoTraspasos.Name = "txtConsecutivoTraspasos"
        Me.txtConsecutivoTraspasos.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoTraspasos.TabIndex = 39
        Me.txtConsecutivoTraspasos.Text = "0"
        Me.txtConsecutivoTraspasos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConsecutivoPedidos
        '
        Me.txtConsecutivoPedidos.Location = New System.Drawing.Point(163, 42)
        Me.txtConsecutivoPedidos.MaxLength = 8
        Me.txtConsecutivoPedidos.Name = "txtConsecutivoPedidos"
        Me.txtConsecutivoPedidos.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoPedidos.TabIndex = 35
        Me.txtConsecutivoPedidos.Text = "0"
        Me.txtConsecutivoPedidos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(14, 45)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(121, 13)
        Me.Label32.TabIndex = 34
        Me.Label32.Text = "Consecutivo de pedidos"
        '
        'txtConsecutivoCotizaciones
        '
        Me.txtConsecutivoCotizaciones.Location = New System.Drawing.Point(163, 16)
        Me.txtConsecutivoCotizaciones.MaxLength = 8
        Me.txtConsecutivoCotizaciones.Name = "txtConsecutivoCotizaciones"
        Me.txtConsecutivoCotizaciones.Size = New System.Drawing.Size(89, 20)
        Me.txtConsecutivoCotizaciones.TabIndex = 31
        Me.txtConsecutivoCotizaciones.Text = "0"
        Me.txtConsecutivoCotizaciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(14, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(143, 13)
        Me.Label31.TabIndex = 30
        Me.Label31.Text = "Consecutivo de cotizaciones"
        '
        'TabConfiguracion
        '
        Me.TabConfiguracion.Controls.Add(Me.dgvCuentasBancarias)
        Me.TabConfiguracion.Controls.Add(Me.btnAgregarCuentas)
        Me.TabConfiguracion.Controls.Add(Me.lblAnchoTicketMM)
        Me.TabConfiguracion.Controls.Add(Me.lblAnchoTicket)
        Me.TabConfiguracion.Controls.Add(Me.chkAnchoTicket)
        Me.TabConfiguracion.Controls.Add(Me.chkCotizacionHT)
        Me.TabConfiguracion.Controls.Add(Me.Label73)
        Me.TabConfiguracion.Controls.Add(Me.btnBuscarRDeRA)
        Me.TabConfiguracion.Controls.Add(Me.btnBuscarRDeR)
        Me.TabConfiguracion.Controls.Add(Me.GroupBox7)
        Me.TabConfiguracion.Controls.Add(Me.GroupBox6)
        Me.TabConfiguracion.Controls.Add(Me.GroupBox5)
        Me.TabConfiguracion.Controls.Add(Me.chkFacturasEnFormaContinua)
        Me.TabConfiguracion.Controls.Add(Me.Label42)
        Me.TabConfiguracion.Controls.Add(Me.txtRutaDeReportesAlterna)
        Me.TabConfiguracion.Controls.Add(Me.Label40)
        Me.TabConfiguracion.Controls.Add(Me.txtRutaDeReportes)
        Me.TabConfiguracion.Controls.Add(Me.Label39)
        Me.TabConfiguracion.Location = New System.Drawing.Point(4, 22)
        Me.TabConfiguracion.Name = "TabConfiguracion"
        Me.TabConfiguracion.Size = New System.Drawing.Size(743, 508)
        Me.TabConfiguracion.TabIndex = 2
        Me.TabConfiguracion.Text = "Configuración"
        Me.TabConfiguracion.UseVisualStyleBackColor = True
        '
        'dgvCuentasBancarias
        '
        Me.dgvCuentasBancarias.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvCuentasBancarias.AllowUserToAddRows = False
        Me.dgvCuentasBancarias.AllowUserToDeleteRows = False
        Me.dgvCuentasBancarias.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvCuentasBancarias.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCuentasBancarias.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasBancarias.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCuentasBancarias.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentasBancarias.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvRegistro, Me.dgvClaveDeBanco, Me.dgvBanco, Me.dgvRFC, Me.dgvDocumento, Me.dgvBorrar})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCuentasBancarias.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCuentasBancarias.Location = New System.Drawing.Point(63, 332)
        Me.dgvCuentasBancarias.MultiSelect = False
        Me.dgvCuentasBancarias.Name = "dgvCuentasBancarias"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCuentasBancarias.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvCuentasBancarias.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCuentasBancarias.Size = New System.Drawing.Size(664, 164)
        Me.dgvCuentasBancarias.TabIndex = 131
        '
        'dgvRegistro
        '
        Me.dgvRegistro.HeaderText = "Registro"
        Me.dgvRegistro.Name = "dgvRegistro"
        Me.dgvRegistro.ReadOnly = True
        Me.dgvRegistro.Visible = False
        '
        'dgvClaveDeBanco
        '
        Me.dgvClaveDeBanco.HeaderText = "Clave de Banco"
        Me.dgvClaveDeBanco.Name = "dgvClaveDeBanco"
        Me.dgvClaveDeBanco.Visible = False
        '
        'dgvBanco
        '
        Me.dgvBanco.HeaderText = "Banco"
        Me.dgvBanco.Name = "dgvBanco"
        '
        'dgvRFC
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvRFC.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvRFC.HeaderText = "R.F.C."
        Me.dgvRFC.Name = "dgvRFC"
        Me.dgvRFC.ReadOnly = True
        '
        'dgvDocumento
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgvDocumento.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvDocumento.HeaderText = "Cuenta Emisora/Receptora"
        Me.dgvDocumento.Name = "dgvDocumento"
        Me.dgvDocumento.ReadOnly = True
        '
        'dgvBorrar
        '
        Me.dgvBorrar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvBorrar.HeaderText = "Borrar"
        Me.dgvBorrar.Name = "dgvBorrar"
        Me.dgvBorrar.Width = 41
        '
        'btnAgregarCuentas
        '
        Me.btnAgregarCuentas.BackColor = System.Drawing.SystemColors.Control
        Me.btnAgregarCuentas.BackgroundImage = CType(resources.GetObject("btnAgregarCuentas.BackgroundImage"), System.Drawing.Image)
        Me.btnAgregarCuentas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnAgregarCuentas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAgregarCuentas.Location = New System.Drawing.Point(4, 338)
        Me.btnAgregarCuentas.Name = "btnAgregarCuentas"
        Me.btnAgregarCuentas.Size = New System.Drawing.Size(54, 76)
        Me.btnAgregarCuentas.TabIndex = 132
        Me.btnAgregarCuentas.Text = "Agregar Cuentas"
        Me.btnAgregarCuentas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAgregarCuentas.UseVisualStyleBackColor = False
        '
        'lblAnchoTicketMM
        '
        Me.lblAnchoTicketMM.AutoSize = True
        Me.lblAnchoTicketMM.Location = New System.Drawing.Point(328, 289)
        Me.lblAnchoTicketMM.Name = "lblAnchoTicketMM"
        Me.lblAnchoTicketMM.Size = New System.Drawing.Size(26, 13)
        Me.lblAnchoTicketMM.TabIndex = 130
        Me.lblAnchoTicketMM.Text = "mm."
        '
        'lblAnchoTicket
        '
        Me.lblAnchoTicket.AutoSize = True
        Me.lblAnchoTicket.Location = New System.Drawing.Point(217, 289)
        Me.lblAnchoTicket.Name = "lblAnchoTicket"
        Me.lblAnchoTicket.Size = New System.Drawing.Size(84, 13)
        Me.lblAnchoTicket.TabIndex = 129
        Me.lblAnchoTicket.Text = "Ancho del ticket"
        '
        'chkAnchoTicket
        '
        Me.chkAnchoTicket.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAnchoTicket.AutoSize = True
        Me.chkAnchoTicket.Location = New System.Drawing.Point(300, 285)
        Me.chkAnchoTicket.Name = "chkAnchoTicket"
        Me.chkAnchoTicket.Size = New System.Drawing.Size(29, 23)
        Me.chkAnchoTicket.TabIndex = 128
        Me.chkAnchoTicket.Text = "58"
        Me.chkAnchoTicket.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAnchoTicket.UseVisualStyleBackColor = True
        '
        'chkCotizacionHT
        '
        Me.chkCotizacionHT.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCotizacionHT.AutoSize = True
        Me.chkCotizacionHT.Location = New System.Drawing.Point(175, 284)
        Me.chkCotizacionHT.Name = "chkCotizacionHT"
        Me.chkCotizacionHT.Size = New System.Drawing.Size(24, 23)
        Me.chkCotizacionHT.TabIndex = 127
        Me.chkCotizacionHT.Text = "T"
        Me.chkCotizacionHT.UseVisualStyleBackColor = True
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(13, 289)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(156, 13)
        Me.Label73.TabIndex = 126
        Me.Label73.Text = "Cotizacion en Hoja o en Ticket:"
        '
        'btnBuscarRDeRA
        '
        Me.btnBuscarRDeRA.Image = CType(resources.GetObject("btnBuscarRDeRA.Image"), System.Drawing.Image)
        Me.btnBuscarRDeRA.Location = New System.Drawing.Point(691, 36)
        Me.btnBuscarRDeRA.Name = "btnBuscarRDeRA"
        Me.btnBuscarRDeRA.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRDeRA.TabIndex = 121
        Me.btnBuscarRDeRA.UseVisualStyleBackColor = True
        '
        'btnBuscarRDeR
        '
        Me.btnBuscarRDeR.Image = CType(resources.GetObject("btnBuscarRDeR.Image"), System.Drawing.Image)
        Me.btnBuscarRDeR.Location = New System.Drawing.Point(691, 10)
        Me.btnBuscarRDeR.Name = "btnBuscarRDeR"
        Me.btnBuscarRDeR.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRDeR.TabIndex = 120
        Me.btnBuscarRDeR.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtGrupoQueAutorizaModificacionDePrecio)
        Me.GroupBox7.Controls.Add(Me.Label54)
        Me.GroupBox7.Controls.Add(Me.chkRequiereAutorizacionParaModificacionDePrecio)
        Me.GroupBox7.Controls.Add(Me.Label53)
        Me.GroupBox7.Location = New System.Drawing.Point(7, 221)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(721, 50)
        Me.GroupBox7.TabIndex = 78
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Autorizacion de modificacion de precios en cotizadores y caja"
        '
        'txtGrupoQueAutorizaModificacionDePrecio
        '
        Me.txtGrupoQueAutorizaModificacionDePrecio.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGrupoQueAutorizaModificacionDePrecio.Location = New System.Drawing.Point(651, 23)
        Me.txtGrupoQueAutorizaModificacionDePrecio.MaxLength = 254
        Me.txtGrupoQueAutorizaModificacionDePrecio.Name = "txtGrupoQueAutorizaModificacionDePrecio"
        Me.txtGrupoQueAutorizaModificacionDePrecio.Size = New System.Drawing.Size(36, 20)
        Me.txtGrupoQueAutorizaModificacionDePrecio.TabIndex = 78
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(424, 26)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(206, 13)
        Me.Label54.TabIndex = 72
        Me.Label54.Text = "Grupo que autoriza modificacion de precio"
        '
        'chkRequiereAutorizacionParaModificacionDePrecio
        '
        Me.chkRequiereAutorizacionParaModificacionDePrecio.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkRequiereAutorizacionParaModificacionDePrecio.AutoSize = True
        Me.chkRequiereAutorizacionParaModificacionDePrecio.Location = New System.Drawing.Point(258, 21)
        Me.chkRequiereAutorizacionParaModificacionDePrecio.Name = "chkRequiereAutorizacionParaModificacionDePrecio"
        Me.chkRequiereAutorizacionParaModificacionDePrecio.Size = New System.Drawing.Size(31, 23)
        Me.chkRequiereAutorizacionParaModificacionDePrecio.TabIndex = 71
        Me.chkRequiereAutorizacionParaModificacionDePrecio.Text = "No"
        Me.chkRequiereAutorizacionParaModificacionDePrecio.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(6, 26)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(246, 13)
        Me.Label53.TabIndex = 70
        Me.Label53.Text = "Requiere autorizacion para modificacion de precio:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label52)
        Me.GroupBox6.Controls.Add(Me.txtPuntosNivelSecundario)
        Me.GroupBox6.Controls.Add(Me.txtPuntosNivelPrimario)
        Me.GroupBox6.Controls.Add(Me.Label51)
        Me.GroupBox6.Controls.Add(Me.Label50)
        Me.GroupBox6.Controls.Add(Me.txtPesosNivelSecundario)
        Me.GroupBox6.Controls.Add(Me.txtPesosNivelPrimario)
        Me.GroupBox6.Controls.Add(Me.Label49)
        Me.GroupBox6.Controls.Add(Me.Label48)
        Me.GroupBox6.Controls.Add(Me.Label47)
        Me.GroupBox6.Controls.Add(Me.Label46)
        Me.GroupBox6.Controls.Add(Me.Label45)
        Me.GroupBox6.Controls.Add(Me.chkManejarSistemaDePuntos)
        Me.GroupBox6.Location = New System.Drawing.Point(300, 102)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(428, 100)
        Me.GroupBox6.TabIndex = 77
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Manejar sistema de puntos"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(284, 16)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(87, 13)
        Me.Label52.TabIndex = 86
        Me.Label52.Text = "Pesos --> Puntos"
        '
        'txtPuntosNivelSecundario
        '
        Me.txtPuntosNivelSecundario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPuntosNivelSecundario.Location = New System.Drawing.Point(343, 72)
        Me.txtPuntosNivelSecundario.MaxLength = 254
        Me.txtPuntosNivelSecundario.Name = "txtPuntosNivelSecundario"
        Me.txtPuntosNivelSecundario.Size = New System.Drawing.Size(55, 20)
        Me.txtPuntosNivelSecundario.TabIndex = 85
        '
        'txtPuntosNivelPrimario
        '
        Me.txtPuntosNivelPrimario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPuntosNivelPrimario.Location = New System.Drawing.Point(343, 49)
        Me.txtPuntosNivelPrimario.MaxLength = 254
        Me.txtPuntosNivelPrimario.Name = "txtPuntosNivelPrimario"
        Me.txtPuntosNivelPrimario.Size = New System.Drawing.Size(55, 20)
        Me.txtPuntosNivelPrimario.TabIndex = 84
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(305, 74)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(32, 13)
        Me.Label51.TabIndex = 83
        Me.Label51.Text = "Eq. ="
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(305, 52)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(32, 13)
        Me.Label50.TabIndex = 82
        Me.Label50.Text = "Eq. ="
        '
        'txtPesosNivelSecundario
        '
        Me.txtPesosNivelSecundario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPesosNivelSecundario.Location = New System.Drawing.Point(244, 72)
        Me.txtPesosNivelSecundario.MaxLength = 254
        Me.txtPesosNivelSecundario.Name = "txtPesosNivelSecundario"
        Me.txtPesosNivelSecundario.Size = New System.Drawing.Size(55, 20)
        Me.txtPesosNivelSecundario.TabIndex = 81
        '
        'txtPesosNivelPrimario
        '
        Me.txtPesosNivelPrimario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPesosNivelPrimario.Location = New System.Drawing.Point(244, 49)
        Me.txtPesosNivelPrimario.MaxLength = 254
        Me.txtPesosNivelPrimario.Name = "txtPesosNivelPrimario"
        Me.txtPesosNivelPrimario.Size = New System.Drawing.Size(55, 20)
        Me.txtPesosNivelPrimario.TabIndex = 80
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(143, 74)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(86, 13)
        Me.Label49.TabIndex = 76
        Me.Label49.Text = "Nivel secundario"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(143, 52)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(70, 13)
        Me.Label48.TabIndex = 75
        Me.Label48.Text = "Nivel primario"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(358, 31)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(40, 13)
        Me.Label47.TabIndex = 74
        Me.Label47.Text = "Puntos"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(263, 31)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(36, 13)
        Me.Label46.TabIndex = 73
        Me.Label46.Text = "Pesos"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(43, 26)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(125, 13)
        Me.Label45.TabIndex = 72
        Me.Label45.Text = "Unidades de conversion:"
        '
        'chkManejarSistemaDePuntos
        '
        Me.chkManejarSistemaDePuntos.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkManejarSistemaDePuntos.AutoSize = True
        Me.chkManejarSistemaDePuntos.Location = New System.Drawing.Point(6, 21)
        Me.chkManejarSistemaDePuntos.Name = "chkManejarSistemaDePuntos"
        Me.chkManejarSistemaDePuntos.Size = New System.Drawing.Size(31, 23)
        Me.chkManejarSistemaDePuntos.TabIndex = 71
        Me.chkManejarSistemaDePuntos.Text = "No"
        Me.chkManejarSistemaDePuntos.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtUsuariosCajas)
        Me.GroupBox5.Controls.Add(Me.Label44)
        Me.GroupBox5.Controls.Add(Me.txtUsuariosAdministracion)
        Me.GroupBox5.Controls.Add(Me.Label43)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 102)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(287, 100)
        Me.GroupBox5.TabIndex = 76
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Grupos de usuarios"
        '
        'txtUsuariosCajas
        '
        Me.txtUsuariosCajas.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUsuariosCajas.Location = New System.Drawing.Point(243, 46)
        Me.txtUsuariosCajas.MaxLength = 254
        Me.txtUsuariosCajas.Name = "txtUsuariosCajas"
        Me.txtUsuariosCajas.Size = New System.Drawing.Size(36, 20)
        Me.txtUsuariosCajas.TabIndex = 79
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(6, 49)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(189, 13)
        Me.Label44.TabIndex = 78
        Me.Label44.Text = "Número de grupo de usuarios de cajas"
        '
        'txtUsuariosAdministracion
        '
        Me.txtUsuariosAdministracion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUsuariosAdministracion.Location = New System.Drawing.Point(243, 23)
        Me.txtUsuariosAdministracion.MaxLength = 254
        Me.txtUsuariosAdministracion.Name = "txtUsuariosAdministracion"
        Me.txtUsuariosAdministracion.Size = New System.Drawing.Size(36, 20)
        Me.txtUsuariosAdministracion.TabIndex = 77
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(6, 26)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(231, 13)
        Me.Label43.TabIndex = 76
        Me.Label43.Text = "Número de grupo de usuarios de administración"
        '
        'chkFacturasEnFormaContinua
        '
        Me.chkFacturasEnFormaContinua.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFacturasEnFormaContinua.AutoSize = True
        Me.chkFacturasEnFormaContinua.Location = New System.Drawing.Point(147, 68)
        Me.chkFacturasEnFormaContinua.Name = "chkFacturasEnFormaContinua"
        Me.chkFacturasEnFormaContinua.Size = New System.Drawing.Size(31, 23)
        Me.chkFacturasEnFormaContinua.TabIndex = 71
        Me.chkFacturasEnFormaContinua.Text = "No"
        Me.chkFacturasEnFormaContinua.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(4, 73)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(136, 13)
        Me.Label42.TabIndex = 70
        Me.Label42.Text = "Facturas en forma continua"
        '
        'txtRutaDeReportesAlterna
        '
        Me.txtRutaDeReportesAlterna.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRutaDeReportesAlterna.Location = New System.Drawing.Point(146, 37)
        Me.txtRutaDeReportesAlterna.MaxLength = 254
        Me.txtRutaDeReportesAlterna.Name = "txtRutaDeReportesAlterna"
        Me.txtRutaDeReportesAlterna.Size = New System.Drawing.Size(539, 20)
        Me.txtRutaDeReportesAlterna.TabIndex = 67
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(3, 40)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(121, 13)
        Me.Label40.TabIndex = 66
        Me.Label40.Text = "Ruta de reportes alterna"
        '
        'txtRutaDeReportes
        '
        Me.txtRutaDeReportes.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRutaDeReportes.Location = New System.Drawing.Point(146, 11)
        Me.txtRutaDeReportes.MaxLength = 254
        Me.txtRutaDeReportes.Name = "txtRutaDeReportes"
        Me.txtRutaDeReportes.Size = New System.Drawing.Size(539, 20)
        Me.txtRutaDeReportes.TabIndex = 65
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 14)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(86, 13)
        Me.Label39.TabIndex = 64
        Me.Label39.Text = "Ruta de reportes"
        '
        'TabProductos
        '
        Me.TabProductos.Controls.Add(Me.btnBorrarCdMSalidaProductos)
        Me.TabProductos.Controls.Add(Me.cboCdMSalidaProductos)
        Me.TabProductos.Controls.Add(Me.Label67)
        Me.TabProductos.Controls.Add(Me.GroupBox8)
        Me.TabProductos.Controls.Add(Me.chkVerDctosEnCapDeFact)
        Me.TabProductos.Controls.Add(Me.Label58)
        Me.TabProductos.Controls.Add(Me.chkModificarExCatDeProd)
        Me.TabProductos.Controls.Add(Me.Label57)
        Me.TabProductos.Controls.Add(Me.btnBorrarCdMEntradaProductos)
        Me.TabProductos.Controls.Add(Me.cboCdMEntradaProductos)
        Me.TabProductos.Controls.Add(Me.Label56)
        Me.TabProductos.Location = New System.Drawing.Point(4, 22)
        Me.TabProductos.Name = "TabProductos"
        Me.TabProductos.Size = New System.Drawing.Size(743, 508)
        Me.TabProductos.TabIndex = 3
        Me.TabProductos.Text = "Productos"
        Me.TabProductos.UseVisualStyleBackColor = True
        '
        'btnBorrarCdMSalidaProductos
        '
        Me.btnBorrarCdMSalidaProductos.Image = CType(resources.GetObject("btnBorrarCdMSalidaProductos.Image"), System.Drawing.Image)
        Me.btnBorrarCdMSalidaProductos.Location = New System.Drawing.Point(531, 91)
        Me.btnBorrarCdMSalidaProductos.Name = "btnBorrarCdMSalidaProductos"
        Me.btnBorrarCdMSalidaProductos.Size = New System.Drawing.Size(36, 20)
        Me.btnBorrarCdMSalidaProductos.TabIndex = 85
        Me.btnBorrarCdMSalidaProductos.UseVisualStyleBackColor = True
        '
        'cboCdMSalidaProductos
        '
        Me.cboCdMSalidaProductos.FormattingEnabled = True
        Me.cboCdMSalidaProductos.Location = New System.Drawing.Point(7, 90)
        Me.cboCdMSalidaProductos.Name = "cboCdMSalidaProductos"
        Me.cboCdMSalidaProductos.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMSalidaProductos.TabIndex = 84
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(4, 74)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(243, 13)
        Me.Label67.TabIndex = 83
        Me.Label67.Text = "Concepto de movimiento para salida de productos"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkDctoModEnLaVenta)
        Me.GroupBox8.Controls.Add(Me.Label61)
        Me.GroupBox8.Controls.Add(Me.chkAplTeniendoAdeudo)
        Me.GroupBox8.Controls.Add(Me.Label59)
        Me.GroupBox8.Controls.Add(Me.chkDctoPorCliente)
        Me.GroupBox8.Controls.Add(Me.chkAplSobreOtrasPromociones)
        Me.GroupBox8.Controls.Add(Me.Label60)
        Me.GroupBox8.Location = New System.Drawing.Point(7, 215)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(721, 136)
        Me.GroupBox8.TabIndex = 79
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Manejar descuento por cliente"
        '
        'chkDctoModEnLaVenta
        '
        Me.chkDctoModEnLaVenta.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkDctoModEnLaVenta.AutoSize = True
        Me.chkDctoModEnLaVenta.Location = New System.Drawing.Point(268, 102)
        Me.chkDctoModEnLaVenta.Name = "chkDctoModEnLaVenta"
        Me.chkDctoModEnLaVenta.Size = New System.Drawing.Size(31, 23)
        Me.chkDctoModEnLaVenta.TabIndex = 76
        Me.chkDctoModEnLaVenta.Text = "No"
        Me.chkDctoModEnLaVenta.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(91, 107)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(171, 13)
        Me.Label61.TabIndex = 75
        Me.Label61.Text = "Descuento modificable en la venta"
        '
        'chkAplTeniendoAdeudo
        '
        Me.chkAplTeniendoAdeudo.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAplTeniendoAdeudo.AutoSize = True
        Me.chkAplTeniendoAdeudo.Location = New System.Drawing.Point(268, 75)
        Me.chkAplTeniendoAdeudo.Name = "chkAplTeniendoAdeudo"
        Me.chkAplTeniendoAdeudo.Size = New System.Drawing.Size(31, 23)
        Me.chkAplTeniendoAdeudo.TabIndex = 74
        Me.chkAplTeniendoAdeudo.Text = "No"
        Me.chkAplTeniendoAdeudo.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(143, 80)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(119, 13)
        Me.Label59.TabIndex = 73
        Me.Label59.Text = "Aplica teniendo adeudo"
        '
        'chkDctoPorCliente
        '
        Me.chkDctoPorCliente.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkDctoPorCliente.AutoSize = True
        Me.chkDctoPorCliente.Location = New System.Drawing.Point(268, 19)
        Me.chkDctoPorCliente.Name = "chkDctoPorCliente"
        Me.chkDctoPorCliente.Size = New System.Drawing.Size(31, 23)
        Me.chkDctoPorCliente.TabIndex = 72
        Me.chkDctoPorCliente.Text = "No"
        Me.chkDctoPorCliente.UseVisualStyleBackColor = True
        '
        'chkAplSobreOtrasPromociones
        '
        Me.chkAplSobreOtrasPromociones.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAplSobreOtrasPromociones.AutoSize = True
        Me.chkAplSobreOtrasPromociones.Location = New System.Drawing.Point(268, 48)
        Me.chkAplSobreOtrasPromociones.Name = "chkAplSobreOtrasPromociones"
        Me.chkAplSobreOtrasPromociones.Size = New System.Drawing.Size(31, 23)
        Me.chkAplSobreOtrasPromociones.TabIndex = 71
        Me.chkAplSobreOtrasPromociones.Text = "No"
        Me.chkAplSobreOtrasPromociones.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(108, 53)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(154, 13)
        Me.Label60.TabIndex = 70
        Me.Label60.Text = "Aplica sobre otras promociones"
        '
        'chkVerDctosEnCapDeFact
        '
        Me.chkVerDctosEnCapDeFact.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkVerDctosEnCapDeFact.AutoSize = True
        Me.chkVerDctosEnCapDeFact.Location = New System.Drawing.Point(275, 174)
        Me.chkVerDctosEnCapDeFact.Name = "chkVerDctosEnCapDeFact"
        Me.chkVerDctosEnCapDeFact.Size = New System.Drawing.Size(31, 23)
        Me.chkVerDctosEnCapDeFact.TabIndex = 73
        Me.chkVerDctosEnCapDeFact.Text = "No"
        Me.chkVerDctosEnCapDeFact.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(78, 179)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(191, 13)
        Me.Label58.TabIndex = 72
        Me.Label58.Text = "Ver descuentos en captura de facturas"
        '
        'chkModificarExCatDeProd
        '
        Me.chkModificarExCatDeProd.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkModificarExCatDeProd.AutoSize = True
        Me.chkModificarExCatDeProd.Location = New System.Drawing.Point(275, 144)
        Me.chkModificarExCatDeProd.Name = "chkModificarExCatDeProd"
        Me.chkModificarExCatDeProd.Size = New System.Drawing.Size(31, 23)
        Me.chkModificarExCatDeProd.TabIndex = 71
        Me.chkModificarExCatDeProd.Text = "No"
        Me.chkModificarExCatDeProd.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(4, 149)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(265, 13)
        Me.Label57.TabIndex = 70
        Me.Label57.Text = "Permitir modificar existencias en catálogo de productos"
        '
        'btnBorrarCdMEntradaProductos
        '
        Me.btnBorrarCdMEntradaProductos.Image = CType(resources.GetObject("btnBorrarCdMEntradaProductos.Image"), System.Drawing.Image)
        Me.btnBorrarCdMEntradaProductos.Location = New System.Drawing.Point(531, 28)
        Me.btnBorrarCdMEntradaProductos.Name = "btnBorrarCdMEntradaProductos"
        Me.btnBorrarCdMEntradaProductos.Size = New System.Drawing.Size(36, 20)
        Me.btnBorrarCdMEntradaProductos.TabIndex = 68
        Me.btnBorrarCdMEntradaProductos.UseVisualStyleBackColor = True
        '
        'cboCdMEntradaProductos
        '
        Me.cboCdMEntradaProductos.FormattingEnabled = True
        Me.cboCdMEntradaProductos.Location = New System.Drawing.Point(7, 29)
        Me.cboCdMEntradaProductos.Name = "cboCdMEntradaProductos"
        Me.cboCdMEntradaProductos.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMEntradaProductos.TabIndex = 67
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(4, 13)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(252, 13)
        Me.Label56.TabIndex = 66
        Me.Label56.Text = "Concepto de movimiento para entrada de productos"
        '
        'TabVentas
        '
        Me.TabVentas.Controls.Add(Me.GroupBox10)
        Me.TabVentas.Controls.Add(Me.btnBorraTdDEntradaVentas)
        Me.TabVentas.Controls.Add(Me.cboTdDEntradaVentas)
        Me.TabVentas.Controls.Add(Me.Label66)
        Me.TabVentas.Controls.Add(Me.btnBorraCdMEntradaVentas)
        Me.TabVentas.Controls.Add(Me.cboCdMEntradaVentas)
        Me.TabVentas.Controls.Add(Me.Label65)
        Me.TabVentas.Controls.Add(Me.btnBorraTdDSalidaVentas)
        Me.TabVentas.Controls.Add(Me.cboTdDSalidaVentas)
        Me.TabVentas.Controls.Add(Me.Label64)
        Me.TabVentas.Controls.Add(Me.btnBorraCdMSalidaVentas)
        Me.TabVentas.Controls.Add(Me.cboCdMSalidaVentas)
        Me.TabVentas.Controls.Add(Me.Label63)
        Me.TabVentas.Location = New System.Drawing.Point(4, 22)
        Me.TabVentas.Name = "TabVentas"
        Me.TabVentas.Size = New System.Drawing.Size(743, 508)
        Me.TabVentas.TabIndex = 4
        Me.TabVentas.Text = "Ventas"
        Me.TabVentas.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtContraseña)
        Me.GroupBox10.Controls.Add(Me.txtVerificaContraseña)
        Me.GroupBox10.Controls.Add(Me.Label70)
        Me.GroupBox10.Location = New System.Drawing.Point(7, 242)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(560, 59)
        Me.GroupBox10.TabIndex = 91
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Contraseña para borrar un producto en venta"
        '
        'txtContraseña
        '
        Me.txtContraseña.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtContraseña.Location = New System.Drawing.Point(6, 28)
        Me.txtContraseña.MaxLength = 10
        Me.txtContraseña.Name = "txtContraseña"
        Me.txtContraseña.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtContraseña.Size = New System.Drawing.Size(84, 20)
        Me.txtContraseña.TabIndex = 88
        '
        'txtVerificaContraseña
        '
        Me.txtVerificaContraseña.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtVerificaContraseña.Location = New System.Drawing.Point(238, 28)
        Me.txtVerificaContraseña.MaxLength = 10
        Me.txtVerificaContraseña.Name = "txtVerificaContraseña"
        Me.txtVerificaContraseña.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtVerificaContraseña.Size = New System.Drawing.Size(84, 20)
        Me.txtVerificaContraseña.TabIndex = 90
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(99, 31)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(133, 13)
        Me.Label70.TabIndex = 89
        Me.Label70.Text = "Verificacion de contraseña"
        '
        'btnBorraTdDEntradaVentas
        '
        Me.btnBorraTdDEntradaVentas.Image = CType(resources.GetObject("btnBorraTdDEntradaVentas.Image"), System.Drawing.Image)
        Me.btnBorraTdDEntradaVentas.Location = New System.Drawing.Point(531, 176)
        Me.btnBorraTdDEntradaVentas.Name = "btnBorraTdDEntradaVentas"
        Me.btnBorraTdDEntradaVentas.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraTdDEntradaVentas.TabIndex = 80
        Me.btnBorraTdDEntradaVentas.UseVisualStyleBackColor = True
        '
        'cboTdDEntradaVentas
        '
        Me.cboTdDEntradaVentas.FormattingEnabled = True
        Me.cboTdDEntradaVentas.Location = New System.Drawing.Point(7, 175)
        Me.cboTdDEntradaVentas.Name = "cboTdDEntradaVentas"
        Me.cboTdDEntradaVentas.Size = New System.Drawing.Size(518, 21)
        Me.cboTdDEntradaVentas.TabIndex = 79
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(4, 161)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(234, 13)
        Me.Label66.TabIndex = 78
        Me.Label66.Text = "Tipo de documento para cancelacion de ventas"
        '
        'btnBorraCdMEntradaVentas
        '
        Me.btnBorraCdMEntradaVentas.Image = CType(resources.GetObject("btnBorraCdMEntradaVentas.Image"), System.Drawing.Image)
        Me.btnBorraCdMEntradaVentas.Location = New System.Drawing.Point(531, 134)
        Me.btnBorraCdMEntradaVentas.Name = "btnBorraCdMEntradaVentas"
        Me.btnBorraCdMEntradaVentas.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraCdMEntradaVentas.TabIndex = 77
        Me.btnBorraCdMEntradaVentas.UseVisualStyleBackColor = True
        '
        'cboCdMEntradaVentas
        '
        Me.cboCdMEntradaVentas.FormattingEnabled = True
        Me.cboCdMEntradaVentas.Location = New System.Drawing.Point(7, 135)
        Me.cboCdMEntradaVentas.Name = "cboCdMEntradaVentas"
        Me.cboCdMEntradaVentas.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMEntradaVentas.TabIndex = 76
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(4, 121)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(259, 13)
        Me.Label65.TabIndex = 75
        Me.Label65.Text = "Concepto de movimiento para cancelacion de ventas"
        '
        'btnBorraTdDSalidaVentas
        '
        Me.btnBorraTdDSalidaVentas.Image = CType(resources.GetObject("btnBorraTdDSalidaVentas.Image"), System.Drawing.Image)
        Me.btnBorraTdDSalidaVentas.Location = New System.Drawing.Point(531, 70)
        Me.btnBorraTdDSalidaVentas.Name = "btnBorraTdDSalidaVentas"
        Me.btnBorraTdDSalidaVentas.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraTdDSalidaVentas.TabIndex = 74
        Me.btnBorraTdDSalidaVentas.UseVisualStyleBackColor = True
        '
        'cboTdDSalidaVentas
        '
        Me.cboTdDSalidaVentas.FormattingEnabled = True
        Me.cboTdDSalidaVentas.Location = New System.Drawing.Point(7, 71)
        Me.cboTdDSalidaVentas.Name = "cboTdDSalidaVentas"
        Me.cboTdDSalidaVentas.Size = New System.Drawing.Size(518, 21)
        Me.cboTdDSalidaVentas.TabIndex = 73
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(4, 55)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(201, 13)
        Me.Label64.TabIndex = 72
        Me.Label64.Text = "Tipo de documento para salida por venta"
        '
        'btnBorraCdMSalidaVentas
        '
        Me.btnBorraCdMSalidaVentas.Image = CType(resources.GetObject("btnBorraCdMSalidaVentas.Image"), System.Drawing.Image)
        Me.btnBorraCdMSalidaVentas.Location = New System.Drawing.Point(531, 30)
        Me.btnBorraCdMSalidaVentas.Name = "btnBorraCdMSalidaVentas"
        Me.btnBorraCdMSalidaVentas.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraCdMSalidaVentas.TabIndex = 71
        Me.btnBorraCdMSalidaVentas.UseVisualStyleBackColor = True
        '
        'cboCdMSalidaVentas
        '
        Me.cboCdMSalidaVentas.FormattingEnabled = True
        Me.cboCdMSalidaVentas.Location = New System.Drawing.Point(7, 31)
        Me.cboCdMSalidaVentas.Name = "cboCdMSalidaVentas"
        Me.cboCdMSalidaVentas.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMSalidaVentas.TabIndex = 70
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(4, 15)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(226, 13)
        Me.Label63.TabIndex = 69
        Me.Label63.Text = "Concepto de movimiento para salida por venta"
        '
        'TabInventarios
        '
        Me.TabInventarios.Controls.Add(Me.btnBorraTdDInvFisico)
        Me.TabInventarios.Controls.Add(Me.cboTdDInvFisico)
        Me.TabInventarios.Controls.Add(Me.Label71)
        Me.TabInventarios.Controls.Add(Me.btnBorraCdMSalidaInvFisico)
        Me.TabInventarios.Controls.Add(Me.cboCdMSalidaInvFisico)
        Me.TabInventarios.Controls.Add(Me.Label72)
        Me.TabInventarios.Controls.Add(Me.btnBorraCdMEntradaInvFisico)
        Me.TabInventarios.Controls.Add(Me.cboCdMEntradaInvFisico)
        Me.TabInventarios.Controls.Add(Me.Label74)
        Me.TabInventarios.Location = New System.Drawing.Point(4, 22)
        Me.TabInventarios.Name = "TabInventarios"
        Me.TabInventarios.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInventarios.Size = New System.Drawing.Size(743, 508)
        Me.TabInventarios.TabIndex = 5
        Me.TabInventarios.Text = "Inventarios"
        Me.TabInventarios.UseVisualStyleBackColor = True
        '
        'btnBorraTdDInvFisico
        '
        Me.btnBorraTdDInvFisico.Image = CType(resources.GetObject("btnBorraTdDInvFisico.Image"), System.Drawing.Image)
        Me.btnBorraTdDInvFisico.Location = New System.Drawing.Point(533, 150)
        Me.btnBorraTdDInvFisico.Name = "btnBorraTdDInvFisico"
        Me.btnBorraTdDInvFisico.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraTdDInvFisico.TabIndex = 95
        Me.btnBorraTdDInvFisico.UseVisualStyleBackColor = True
        '
        'cboTdDInvFisico
        '
        Me.cboTdDInvFisico.FormattingEnabled = True
        Me.cboTdDInvFisico.Location = New System.Drawing.Point(9, 151)
        Me.cboTdDInvFisico.Name = "cboTdDInvFisico"
        Me.cboTdDInvFisico.Size = New System.Drawing.Size(518, 21)
        Me.cboTdDInvFisico.TabIndex = 94
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(6, 135)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(199, 13)
        Me.Label71.TabIndex = 93
        Me.Label71.Text = "Tipo de documento para inventario fisico"
        '
        'btnBorraCdMSalidaInvFisico
        '
        Me.btnBorraCdMSalidaInvFisico.Image = CType(resources.GetObject("btnBorraCdMSalidaInvFisico.Image"), System.Drawing.Image)
        Me.btnBorraCdMSalidaInvFisico.Location = New System.Drawing.Point(533, 90)
        Me.btnBorraCdMSalidaInvFisico.Name = "btnBorraCdMSalidaInvFisico"
        Me.btnBorraCdMSalidaInvFisico.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraCdMSalidaInvFisico.TabIndex = 92
        Me.btnBorraCdMSalidaInvFisico.UseVisualStyleBackColor = True
        '
        'cboCdMSalidaInvFisico
        '
        Me.cboCdMSalidaInvFisico.FormattingEnabled = True
        Me.cboCdMSalidaInvFisico.Location = New System.Drawing.Point(9, 91)
        Me.cboCdMSalidaInvFisico.Name = "cboCdMSalidaInvFisico"
        Me.cboCdMSalidaInvFisico.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMSalidaInvFisico.TabIndex = 91
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(6, 75)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(272, 13)
        Me.Label72.TabIndex = 90
        Me.Label72.Text = "Concepto de movimiento para salida por inventario fisico"
        '
        'btnBorraCdMEntradaInvFisico
        '
        Me.btnBorraCdMEntradaInvFisico.Image = CType(resources.GetObject("btnBorraCdMEntradaInvFisico.Image"), System.Drawing.Image)
        Me.btnBorraCdMEntradaInvFisico.Location = New System.Drawing.Point(533, 28)
        Me.btnBorraCdMEntradaInvFisico.Name = "btnBorraCdMEntradaInvFisico"
        Me.btnBorraCdMEntradaInvFisico.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraCdMEntradaInvFisico.TabIndex = 86
        Me.btnBorraCdMEntradaInvFisico.UseVisualStyleBackColor = True
        '
        'cboCdMEntradaInvFisico
        '
        Me.cboCdMEntradaInvFisico.FormattingEnabled = True
        Me.cboCdMEntradaInvFisico.Location = New System.Drawing.Point(9, 29)
        Me.cboCdMEntradaInvFisico.Name = "cboCdMEntradaInvFisico"
        Me.cboCdMEntradaInvFisico.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMEntradaInvFisico.TabIndex = 85
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(6, 13)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(281, 13)
        Me.Label74.TabIndex = 84
        Me.Label74.Text = "Concepto de movimiento para entrada por inventario fisico"
        '
        'TabTraspasos
        '
        Me.TabTraspasos.Controls.Add(Me.chkTraspasos)
        Me.TabTraspasos.Controls.Add(Me.Label80)
        Me.TabTraspasos.Controls.Add(Me.btnBorraTdDEntradaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.cboTdDEntradaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.Label76)
        Me.TabTraspasos.Controls.Add(Me.btnBorraCdMEntradaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.cboCdMEntradaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.Label77)
        Me.TabTraspasos.Controls.Add(Me.btnBorraTdDSalidaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.cboTdDSalidaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.Label78)
        Me.TabTraspasos.Controls.Add(Me.btnBorraCdMSalidaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.cboCdMSalidaTraspaso)
        Me.TabTraspasos.Controls.Add(Me.Label79)
        Me.TabTraspasos.Location = New System.Drawing.Point(4, 22)
        Me.TabTraspasos.Name = "TabTraspasos"
        Me.TabTraspasos.Size = New System.Drawing.Size(743, 508)
        Me.TabTraspasos.TabIndex = 6
        Me.TabTraspasos.Text = "Traspasos"
        Me.TabTraspasos.UseVisualStyleBackColor = True
        '
        'chkTraspasos
        '
        Me.chkTraspasos.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkTraspasos.AutoSize = True
        Me.chkTraspasos.Location = New System.Drawing.Point(209, 174)
        Me.chkTraspasos.Name = "chkTraspasos"
        Me.chkTraspasos.Size = New System.Drawing.Size(31, 23)
        Me.chkTraspasos.TabIndex = 106
        Me.chkTraspasos.Text = "No"
        Me.chkTraspasos.UseVisualStyleBackColor = True
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(4, 179)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(199, 13)
        Me.Label80.TabIndex = 105
        Me.Label80.Text = "Permitir actualizar catalogos por traspaso"
        '
        'btnBorraTdDEntradaTraspaso
        '
        Me.btnBorraTdDEntradaTraspaso.Image = CType(resources.GetObject("btnBorraTdDEntradaTraspaso.Image"), System.Drawing.Image)
        Me.btnBorraTdDEntradaTraspaso.Location = New System.Drawing.Point(531, 144)
        Me.btnBorraTdDEntradaTraspaso.Name = "btnBorraTdDEntradaTraspaso"
        Me.btnBorraTdDEntradaTraspaso.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraTdDEntradaTraspaso.TabIndex = 104
        Me.btnBorraTdDEntradaTraspaso.UseVisualStyleBackColor = True
        '
        'cboTdDEntradaTraspaso
        '
        Me.cboTdDEntradaTraspaso.FormattingEnabled = True
        Me.cboTdDEntradaTraspaso.Location = New System.Drawing.Point(7, 145)
        Me.cboTdDEntradaTraspaso.Name = "cboTdDEntradaTraspaso"
        Me.cboTdDEntradaTraspaso.Size = New System.Drawing.Size(518, 21)
        Me.cboTdDEntradaTraspaso.TabIndex = 103
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(4, 129)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(220, 13)
        Me.Label76.TabIndex = 102
        Me.Label76.Text = "Tipo de documento para entrada de traspaso"
        '
        'btnBorraCdMEntradaTraspaso
        '
        Me.btnBorraCdMEntradaTraspaso.Image = CType(resources.GetObject("btnBorraCdMEntradaTraspaso.Image"), System.Drawing.Image)
        Me.btnBorraCdMEntradaTraspaso.Location = New System.Drawing.Point(531, 104)
        Me.btnBorraCdMEntradaTraspaso.Name = "btnBorraCdMEntradaTraspaso"
        Me.btnBorraCdMEntradaTraspaso.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraCdMEntradaTraspaso.TabIndex = 101
        Me.btnBorraCdMEntradaTraspaso.UseVisualStyleBackColor = True
        '
        'cboCdMEntradaTraspaso
        '
        Me.cboCdMEntradaTraspaso.FormattingEnabled = True
        Me.cboCdMEntradaTraspaso.Location = New System.Drawing.Point(7, 105)
        Me.cboCdMEntradaTraspaso.Name = "cboCdMEntradaTraspaso"
        Me.cboCdMEntradaTraspaso.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMEntradaTraspaso.TabIndex = 100
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(4, 89)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(239, 13)
        Me.Label77.TabIndex = 99
        Me.Label77.Text = "Concepto de movimiento por entrada de traspaso"
        '
        'btnBorraTdDSalidaTraspaso
        '
        Me.btnBorraTdDSalidaTraspaso.Image = CType(resources.GetObject("btnBorraTdDSalidaTraspaso.Image"), System.Drawing.Image)
        Me.btnBorraTdDSalidaTraspaso.Location = New System.Drawing.Point(531, 64)
        Me.btnBorraTdDSalidaTraspaso.Name = "btnBorraTdDSalidaTraspaso"
        Me.btnBorraTdDSalidaTraspaso.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraTdDSalidaTraspaso.TabIndex = 98
        Me.btnBorraTdDSalidaTraspaso.UseVisualStyleBackColor = True
        '
        'cboTdDSalidaTraspaso
        '
        Me.cboTdDSalidaTraspaso.FormattingEnabled = True
        Me.cboTdDSalidaTraspaso.Location = New System.Drawing.Point(7, 65)
        Me.cboTdDSalidaTraspaso.Name = "cboTdDSalidaTraspaso"
        Me.cboTdDSalidaTraspaso.Size = New System.Drawing.Size(518, 21)
        Me.cboTdDSalidaTraspaso.TabIndex = 97
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(4, 49)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(214, 13)
        Me.Label78.TabIndex = 96
        Me.Label78.Text = "Tipo de documento para salida por traspaso"
        '
        'btnBorraCdMSalidaTraspaso
        '
        Me.btnBorraCdMSalidaTraspaso.Image = CType(resources.GetObject("btnBorraCdMSalidaTraspaso.Image"), System.Drawing.Image)
        Me.btnBorraCdMSalidaTraspaso.Location = New System.Drawing.Point(531, 24)
        Me.btnBorraCdMSalidaTraspaso.Name = "btnBorraCdMSalidaTraspaso"
        Me.btnBorraCdMSalidaTraspaso.Size = New System.Drawing.Size(36, 20)
        Me.btnBorraCdMSalidaTraspaso.TabIndex = 95
        Me.btnBorraCdMSalidaTraspaso.UseVisualStyleBackColor = True
        '
        'cboCdMSalidaTraspaso
        '
        Me.cboCdMSalidaTraspaso.FormattingEnabled = True
        Me.cboCdMSalidaTraspaso.Location = New System.Drawing.Point(7, 25)
        Me.cboCdMSalidaTraspaso.Name = "cboCdMSalidaTraspaso"
        Me.cboCdMSalidaTraspaso.Size = New System.Drawing.Size(518, 21)
        Me.cboCdMSalidaTraspaso.TabIndex = 94
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(4, 9)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(239, 13)
        Me.Label79.TabIndex = 93
        Me.Label79.Text = "Concepto de movimiento para salida por traspaso"
        '
        'TabVarios
        '
        Me.TabVarios.Controls.Add(Me.txtDecimalesEnCapturaDeFacturas)
        Me.TabVarios.Controls.Add(Me.Label62)
        Me.TabVarios.Controls.Add(Me.txtPuertoMiniPrinter)
        Me.TabVarios.Controls.Add(Me.Label55)
        Me.TabVarios.Controls.Add(Me.txtDecimalesEnPU)
        Me.TabVarios.Controls.Add(Me.Label99)
        Me.TabVarios.Controls.Add(Me.txtBorrarMiniprinter)
        Me.TabVarios.Controls.Add(Me.txtMiniprinter)
        Me.TabVarios.Controls.Add(Me.Label98)
        Me.TabVarios.Controls.Add(Me.txtPuertoImpresoraDeReportes)
        Me.TabVarios.Controls.Add(Me.Label97)
        Me.TabVarios.Controls.Add(Me.btnBorrarImpresoraDeReportes)
        Me.TabVarios.Controls.Add(Me.txtImpresoraDeReportes)
        Me.TabVarios.Controls.Add(Me.Label96)
        Me.TabVarios.Controls.Add(Me.GroupBox9)
        Me.TabVarios.Controls.Add(Me.txtLeyendaNdC)
        Me.TabVarios.Controls.Add(Me.Label91)
        Me.TabVarios.Controls.Add(Me.txtMembreteNdC)
        Me.TabVarios.Controls.Add(Me.Label92)
        Me.TabVarios.Controls.Add(Me.Label89)
        Me.TabVarios.Controls.Add(Me.txtVigenciaCotizaciones)
        Me.TabVarios.Controls.Add(Me.Label88)
        Me.TabVarios.Controls.Add(Me.txtLeyendaCotizaciones)
        Me.TabVarios.Controls.Add(Me.Label87)
        Me.TabVarios.Controls.Add(Me.txtMembreteCotizaciones)
        Me.TabVarios.Controls.Add(Me.Label86)
        Me.TabVarios.Location = New System.Drawing.Point(4, 22)
        Me.TabVarios.Name = "TabVarios"
        Me.TabVarios.Size = New System.Drawing.Size(743, 508)
        Me.TabVarios.TabIndex = 8
        Me.TabVarios.Text = "Varios"
        Me.TabVarios.UseVisualStyleBackColor = True
        '
        'txtDecimalesEnCapturaDeFacturas
        '
        Me.txtDecimalesEnCapturaDeFacturas.Location = New System.Drawing.Point(428, 351)
        Me.txtDecimalesEnCapturaDeFacturas.MaxLength = 8
        Me.txtDecimalesEnCapturaDeFacturas.Name = "txtDecimalesEnCapturaDeFacturas"
        Me.txtDecimalesEnCapturaDeFacturas.Size = New System.Drawing.Size(51, 20)
        Me.txtDecimalesEnCapturaDeFacturas.TabIndex = 87
        Me.txtDecimalesEnCapturaDeFacturas.Text = "0"
        Me.txtDecimalesEnCapturaDeFacturas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(256, 354)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(166, 13)
        Me.Label62.TabIndex = 86
        Me.Label62.Text = "Decimales en captura de facturas"
        '
        'txtPuertoMiniPrinter
        '
        Me.txtPuertoMiniPrinter.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPuertoMiniPrinter.Location = New System.Drawing.Point(157, 277)
        Me.txtPuertoMiniPrinter.MaxLength = 254
        Me.txtPuertoMiniPrinter.Name = "txtPuertoMiniPrinter"
        Me.txtPuertoMiniPrinter.Size = New System.Drawing.Size(441, 20)
        Me.txtPuertoMiniPrinter.TabIndex = 85
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(4, 280)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(103, 13)
        Me.Label55.TabIndex = 84
        Me.Label55.Text = "Puerto de miniprinter"
        '
        'txtDecimalesEnPU
        '
        Me.txtDecimalesEnPU.Location = New System.Drawing.Point(156, 351)
        Me.txtDecimalesEnPU.MaxLength = 8
        Me.txtDecimalesEnPU.Name = "txtDecimalesEnPU"
        Me.txtDecimalesEnPU.Size = New System.Drawing.Size(51, 20)
        Me.txtDecimalesEnPU.TabIndex = 83
        Me.txtDecimalesEnPU.Text = "0"
        Me.txtDecimalesEnPU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(4, 354)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(143, 13)
        Me.Label99.TabIndex = 82
        Me.Label99.Text = "Decimales en Precio Unitario"
        '
        'txtBorrarMiniprinter
        '
        Me.txtBorrarMiniprinter.Image = CType(resources.GetObject("txtBorrarMiniprinter.Image"), System.Drawing.Image)
        Me.txtBorrarMiniprinter.Location = New System.Drawing.Point(604, 250)
        Me.txtBorrarMiniprinter.Name = "txtBorrarMiniprinter"
        Me.txtBorrarMiniprinter.Size = New System.Drawing.Size(36, 20)
        Me.txtBorrarMiniprinter.TabIndex = 81
        Me.txtBorrarMiniprinter.UseVisualStyleBackColor = True
        '
        'txtMiniprinter
        '
        Me.txtMiniprinter.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMiniprinter.Location = New System.Drawing.Point(157, 251)
        Me.txtMiniprinter.MaxLength = 254
        Me.txtMiniprinter.Name = "txtMiniprinter"
        Me.txtMiniprinter.Size = New System.Drawing.Size(441, 20)
        Me.txtMiniprinter.TabIndex = 80
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(4, 254)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(55, 13)
        Me.Label98.TabIndex = 79
        Me.Label98.Text = "Miniprinter"
        '
        'txtPuertoImpresoraDeReportes
        '
        Me.txtPuertoImpresoraDeReportes.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPuertoImpresoraDeReportes.Location = New System.Drawing.Point(157, 213)
        Me.txtPuertoImpresoraDeReportes.MaxLength = 254
        Me.txtPuertoImpresoraDeReportes.Name = "txtPuertoImpresoraDeReportes"
        Me.txtPuertoImpresoraDeReportes.Size = New System.Drawing.Size(441, 20)
        Me.txtPuertoImpresoraDeReportes.TabIndex = 78
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(4, 216)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(143, 13)
        Me.Label97.TabIndex = 77
        Me.Label97.Text = "Puerto de Impresora de Rep."
        '
        'btnBorrarImpresoraDeReportes
        '
        Me.btnBorrarImpresoraDeReportes.Image = CType(resources.GetObject("btnBorrarImpresoraDeReportes.Image"), System.Drawing.Image)
        Me.btnBorrarImpresoraDeReportes.Location = New System.Drawing.Point(604, 186)
        Me.btnBorrarImpresoraDeReportes.Name = "btnBorrarImpresoraDeReportes"
        Me.btnBorrarImpresoraDeReportes.Size = New System.Drawing.Size(36, 20)
        Me.btnBorrarImpresoraDeReportes.TabIndex = 76
        Me.btnBorrarImpresoraDeReportes.UseVisualStyleBackColor = True
        '
        'txtImpresoraDeReportes
        '
        Me.txtImpresoraDeReportes.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtImpresoraDeReportes.Location = New System.Drawing.Point(157, 187)
        Me.txtImpresoraDeReportes.MaxLength = 254
        Me.txtImpresoraDeReportes.Name = "txtImpresoraDeReportes"
        Me.txtImpresoraDeReportes.Size = New System.Drawing.Size(441, 20)
        Me.txtImpresoraDeReportes.TabIndex = 75
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(4, 190)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(114, 13)
        Me.Label96.TabIndex = 74
        Me.Label96.Text = "Impresora de Reportes"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.rbtnUltimoPrecioDeCompra)
        Me.GroupBox9.Controls.Add(Me.rbtnUEPS)
        Me.GroupBox9.Controls.Add(Me.rbtnPEPS)
        Me.GroupBox9.Controls.Add(Me.rbtnPromedioPonderado)
        Me.GroupBox9.Location = New System.Drawing.Point(7, 73)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(722, 100)
        Me.GroupBox9.TabIndex = 47
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Metodo de inventario"
        '
        'rbtnUltimoPrecioDeCompra
        '
        Me.rbtnUltimoPrecioDeCompra.AutoSize = True
        Me.rbtnUltimoPrecioDeCompra.Location = New System.Drawing.Point(262, 67)
        Me.rbtnUltimoPrecioDeCompra.Name = "rbtnUltimoPrecioDeCompra"
        Me.rbtnUltimoPrecioDeCompra.Size = New System.Drawing.Size(141, 17)
        Me.rbtnUltimoPrecioDeCompra.TabIndex = 3
        Me.rbtnUltimoPrecioDeCompra.TabStop = True
        Me.rbtnUltimoPrecioDeCompra.Text = "Ultimo Precio de Compra"
        Me.rbtnUltimoPrecioDeCompra.UseVisualStyleBackColor = True
        '
        'rbtnUEPS
        '
        Me.rbtnUEPS.AutoSize = True
        Me.rbtnUEPS.Location = New System.Drawing.Point(166, 67)
        Me.rbtnUEPS.Name = "rbtnUEPS"
        Me.rbtnUEPS.Size = New System.Drawing.Size(66, 17)
        Me.rbtnUEPS.TabIndex = 2
        Me.rbtnUEPS.TabStop = True
        Me.rbtnUEPS.Text = "U.E.P.S."
        Me.rbtnUEPS.UseVisualStyleBackColor = True
        '
        'rbtnPEPS
        '
        Me.rbtnPEPS.AutoSize = True
        Me.rbtnPEPS.Location = New System.Drawing.Point(166, 35)
        Me.rbtnPEPS.Name = "rbtnPEPS"
        Me.rbtnPEPS.Size = New System.Drawing.Size(65, 17)
        Me.rbtnPEPS.TabIndex = 1
        Me.rbtnPEPS.TabStop = True
        Me.rbtnPEPS.Text = "P.E.P.S."
        Me.rbtnPEPS.UseVisualStyleBackColor = True
        '
        'rbtnPromedioPonderado
        '
        Me.rbtnPromedioPonderado.AutoSize = True
        Me.rbtnPromedioPonderado.Location = New System.Drawing.Point(18, 35)
        Me.rbtnPromedioPonderado.Name = "rbtnPromedioPonderado"
        Me.rbtnPromedioPonderado.Size = New System.Drawing.Size(124, 17)
        Me.rbtnPromedioPonderado.TabIndex = 0
        Me.rbtnPromedioPonderado.TabStop = True
        Me.rbtnPromedioPonderado.Text = "Promedio Ponderado"
        Me.rbtnPromedioPonderado.UseVisualStyleBackColor = True
        '
        'txtLeyendaNdC
        '
        Me.txtLeyendaNdC.Location = New System.Drawing.Point(388, 34)
        Me.txtLeyendaNdC.MaxLength = 8
        Me.txtLeyendaNdC.Name = "txtLeyendaNdC"
        Me.txtLeyendaNdC.Size = New System.Drawing.Size(51, 20)
        Me.txtLeyendaNdC.TabIndex = 42
        Me.txtLeyendaNdC.Text = "0"
        Me.txtLeyendaNdC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(239, 37)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(137, 13)
        Me.Label91.TabIndex = 41
        Me.Label91.Text = "Leyenda de nota de credito"
        '
        'txtMembreteNdC
        '
        Me.txtMembreteNdC.Location = New System.Drawing.Point(153, 34)
        Me.txtMembreteNdC.MaxLength = 8
        Me.txtMembreteNdC.Name = "txtMembreteNdC"
        Me.txtMembreteNdC.Size = New System.Drawing.Size(51, 20)
        Me.txtMembreteNdC.TabIndex = 40
        Me.txtMembreteNdC.Text = "0"
        Me.txtMembreteNdC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(4, 37)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(143, 13)
        Me.Label92.TabIndex = 39
        Me.Label92.Text = "Membrete de nota de credito"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(676, 11)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(31, 13)
        Me.Label89.TabIndex = 38
        Me.Label89.Text = "días."
        '
        'txtVigenciaCotizaciones
        '
        Me.txtVigenciaCotizaciones.Location = New System.Drawing.Point(619, 8)
        Me.txtVigenciaCotizaciones.MaxLength = 8
        Me.txtVigenciaCotizaciones.Name = "txtVigenciaCotizaciones"
        Me.txtVigenciaCotizaciones.Size = New System.Drawing.Size(51, 20)
        Me.txtVigenciaCotizaciones.TabIndex = 37
        Me.txtVigenciaCotizaciones.Text = "0"
        Me.txtVigenciaCotizaciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(470, 11)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(125, 13)
        Me.Label88.TabIndex = 36
        Me.Label88.Text = "Vigencia de cotizaciones"
        '
        'txtLeyendaCotizaciones
        '
        Me.txtLeyendaCotizaciones.Location = New System.Drawing.Point(388, 8)
        Me.txtLeyendaCotizaciones.MaxLength = 8
        Me.txtLeyendaCotizaciones.Name = "txtLeyendaCotizaciones"
        Me.txtLeyendaCotizaciones.Size = New System.Drawing.Size(51, 20)
        Me.txtLeyendaCotizaciones.TabIndex = 35
        Me.txtLeyendaCotizaciones.Text = "0"
        Me.txtLeyendaCotizaciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(239, 11)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(125, 13)
        Me.Label87.TabIndex = 34
        Me.Label87.Text = "Leyenda de cotizaciones"
        '
        'txtMembreteCotizaciones
        '
        Me.txtMembreteCotizaciones.Location = New System.Drawing.Point(153, 8)
        Me.txtMembreteCotizaciones.MaxLength = 8
        Me.txtMembreteCotizaciones.Name = "txtMembreteCotizaciones"
        Me.txtMembreteCotizaciones.Size = New System.Drawing.Size(51, 20)
        Me.txtMembreteCotizaciones.TabIndex = 33
        Me.txtMembreteCotizaciones.Text = "0"
        Me.txtMembreteCotizaciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(4, 11)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(131, 13)
        Me.Label86.TabIndex = 32
        Me.Label86.Text = "Membrete de cotizaciones"
        '
        'TabSAT
        '
        Me.TabSAT.Controls.Add(Me.txtNombreArchivoPFX)
        Me.TabSAT.Controls.Add(Me.Label109)
        Me.TabSAT.Controls.Add(Me.btnQuitarArchivoPFX)
        Me.TabSAT.Controls.Add(Me.btnCargarArchivoPFX)
        Me.TabSAT.Controls.Add(Me.txtArchivoPFX)
        Me.TabSAT.Controls.Add(Me.Label110)
        Me.TabSAT.Controls.Add(Me.txtRegimenFiscal)
        Me.TabSAT.Controls.Add(Me.btnBuscarRegimen)
        Me.TabSAT.Controls.Add(Me.txtRFCCteGenerico)
        Me.TabSAT.Controls.Add(Me.txtNombreCteGenerico)
        Me.TabSAT.Controls.Add(Me.btnBuscarCteGenerico)
        Me.TabSAT.Controls.Add(Me.txtClienteGenerico)
        Me.TabSAT.Controls.Add(Me.Label75)
        Me.TabSAT.Controls.Add(Me.txtRegimen)
        Me.TabSAT.Controls.Add(Me.Label41)
        Me.TabSAT.Controls.Add(Me.btnBuscarRutaLOGS)
        Me.TabSAT.Controls.Add(Me.txtRutaLOGS)
        Me.TabSAT.Controls.Add(Me.Label38)
        Me.TabSAT.Controls.Add(Me.btnBuscarRutaXML)
        Me.TabSAT.Controls.Add(Me.txtRutaXML)
        Me.TabSAT.Controls.Add(Me.Label37)
        Me.TabSAT.Controls.Add(Me.btnBuscarRutaPDF)
        Me.TabSAT.Controls.Add(Me.txtRutaPDF)
        Me.TabSAT.Controls.Add(Me.Label36)
        Me.TabSAT.Controls.Add(Me.btnValidaEmitirFacturas)
        Me.TabSAT.Controls.Add(Me.btnQuitarNumeroCer)
        Me.TabSAT.Controls.Add(Me.txtNombreArchivoCer)
        Me.TabSAT.Controls.Add(Me.txtNombreArchivoKey)
        Me.TabSAT.Controls.Add(Me.Label69)
        Me.TabSAT.Controls.Add(Me.Label68)
        Me.TabSAT.Controls.Add(Me.btnBuscarRutaUtilerias)
        Me.TabSAT.Controls.Add(Me.txtRutaUtilerias)
        Me.TabSAT.Controls.Add(Me.Label107)
        Me.TabSAT.Controls.Add(Me.btnQuitarArchivoCer)
        Me.TabSAT.Controls.Add(Me.btnCargarArchivoCer)
        Me.TabSAT.Controls.Add(Me.txtArchivoCer)
        Me.TabSAT.Controls.Add(Me.Label102)
        Me.TabSAT.Controls.Add(Me.btnBuscarNumeroDeCertificado)
        Me.TabSAT.Controls.Add(Me.txtNumeroDeCertificado)
        Me.TabSAT.Controls.Add(Me.Label101)
        Me.TabSAT.Controls.Add(Me.btnQuitarArchivoKey)
        Me.TabSAT.Controls.Add(Me.btnCargarArchivoKey)
        Me.TabSAT.Controls.Add(Me.txtArchivoKey)
        Me.TabSAT.Controls.Add(Me.Label100)
        Me.TabSAT.Location = New System.Drawing.Point(4, 22)
        Me.TabSAT.Name = "TabSAT"
        Me.TabSAT.Size = New System.Drawing.Size(743, 508)
        Me.TabSAT.TabIndex = 9
        Me.TabSAT.Text = "S.A.T."
        Me.TabSAT.UseVisualStyleBackColor = True
        '
        'txtNombreArchivoPFX
        '
        Me.txtNombreArchivoPFX.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreArchivoPFX.Enabled = False
        Me.txtNombreArchivoPFX.Location = New System.Drawing.Point(93, 322)
        Me.txtNombreArchivoPFX.MaxLength = 254
        Me.txtNombreArchivoPFX.Name = "txtNombreArchivoPFX"
        Me.txtNombreArchivoPFX.ReadOnly = True
        Me.txtNombreArchivoPFX.Size = New System.Drawing.Size(589, 20)
        Me.txtNombreArchivoPFX.TabIndex = 156
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(208, 348)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(367, 13)
        Me.Label109.TabIndex = 158
        Me.Label109.Text = "(Se muestra en forma parcial para comprobar que si hay un archivo cargado)"
        '
        'btnQuitarArchivoPFX
        '
        Me.btnQuitarArchivoPFX.Location = New System.Drawing.Point(632, 345)
        Me.btnQuitarArchivoPFX.Name = "btnQuitarArchivoPFX"
        Me.btnQuitarArchivoPFX.Size = New System.Drawing.Size(50, 23)
        Me.btnQuitarArchivoPFX.TabIndex = 160
        Me.btnQuitarArchivoPFX.Text = "Quitar"
        Me.btnQuitarArchivoPFX.UseVisualStyleBackColor = True
        '
        'btnCargarArchivoPFX
        '
        Me.btnCargarArchivoPFX.Location = New System.Drawing.Point(581, 345)
        Me.btnCargarArchivoPFX.Name = "btnCargarArchivoPFX"
        Me.btnCargarArchivoPFX.Size = New System.Drawing.Size(50, 23)
        Me.btnCargarArchivoPFX.TabIndex = 159
        Me.btnCargarArchivoPFX.Text = "Cargar"
        Me.btnCargarArchivoPFX.UseVisualStyleBackColor = True
        '
        'txtArchivoPFX
        '
        Me.txtArchivoPFX.Enabled = False
        Me.txtArchivoPFX.Location = New System.Drawing.Point(93, 345)
        Me.txtArchivoPFX.MaxLength = 254
        Me.txtArchivoPFX.Multiline = True
        Me.txtArchivoPFX.Name = "txtArchivoPFX"
        Me.txtArchivoPFX.ReadOnly = True
        Me.txtArchivoPFX.Size = New System.Drawing.Size(109, 22)
        Me.txtArchivoPFX.TabIndex = 157
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(4, 325)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(63, 13)
        Me.Label110.TabIndex = 155
        Me.Label110.Text = "Archivo .pfx"
        '
        'txtRegimenFiscal
        '
        Me.txtRegimenFiscal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegimenFiscal.Enabled = False
        Me.txtRegimenFiscal.Location = New System.Drawing.Point(135, 444)
        Me.txtRegimenFiscal.MaxLength = 254
        Me.txtRegimenFiscal.Name = "txtRegimenFiscal"
        Me.txtRegimenFiscal.ReadOnly = True
        Me.txtRegimenFiscal.Size = New System.Drawing.Size(53, 20)
        Me.txtRegimenFiscal.TabIndex = 154
        '
        'btnBuscarRegimen
        '
        Me.btnBuscarRegimen.Image = CType(resources.GetObject("btnBuscarRegimen.Image"), System.Drawing.Image)
        Me.btnBuscarRegimen.Location = New System.Drawing.Point(93, 443)
        Me.btnBuscarRegimen.Name = "btnBuscarRegimen"
        Me.btnBuscarRegimen.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRegimen.TabIndex = 147
        Me.btnBuscarRegimen.UseVisualStyleBackColor = True
        '
        'txtRFCCteGenerico
        '
        Me.txtRFCCteGenerico.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRFCCteGenerico.Enabled = False
        Me.txtRFCCteGenerico.Location = New System.Drawing.Point(553, 471)
        Me.txtRFCCteGenerico.MaxLength = 254
        Me.txtRFCCteGenerico.Name = "txtRFCCteGenerico"
        Me.txtRFCCteGenerico.ReadOnly = True
        Me.txtRFCCteGenerico.Size = New System.Drawing.Size(129, 20)
        Me.txtRFCCteGenerico.TabIndex = 152
        '
        'txtNombreCteGenerico
        '
        Me.txtNombreCteGenerico.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreCteGenerico.Enabled = False
        Me.txtNombreCteGenerico.Location = New System.Drawing.Point(189, 471)
        Me.txtNombreCteGenerico.MaxLength = 254
        Me.txtNombreCteGenerico.Name = "txtNombreCteGenerico"
        Me.txtNombreCteGenerico.ReadOnly = True
        Me.txtNombreCteGenerico.Size = New System.Drawing.Size(358, 20)
        Me.txtNombreCteGenerico.TabIndex = 151
        '
        'btnBuscarCteGenerico
        '
        Me.btnBuscarCteGenerico.Image = CType(resources.GetObject("btnBuscarCteGenerico.Image"), System.Drawing.Image)
        Me.btnBuscarCteGenerico.Location = New System.Drawing.Point(147, 470)
        Me.btnBuscarCteGenerico.Name = "btnBuscarCteGenerico"
        Me.btnBuscarCteGenerico.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarCteGenerico.TabIndex = 150
        Me.btnBuscarCteGenerico.UseVisualStyleBackColor = True
        '
        'txtClienteGenerico
        '
        Me.txtClienteGenerico.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtClienteGenerico.Location = New System.Drawing.Point(93, 470)
        Me.txtClienteGenerico.MaxLength = 254
        Me.txtClienteGenerico.Name = "txtClienteGenerico"
        Me.txtClienteGenerico.Size = New System.Drawing.Size(53, 20)
        Me.txtClienteGenerico.TabIndex = 149
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(4, 473)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(72, 13)
        Me.Label75.TabIndex = 148
        Me.Label75.Text = "Cte. Generico"
        '
        'txtRegimen
        '
        Me.txtRegimen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegimen.Enabled = False
        Me.txtRegimen.Location = New System.Drawing.Point(189, 444)
        Me.txtRegimen.MaxLength = 254
        Me.txtRegimen.Name = "txtRegimen"
        Me.txtRegimen.ReadOnly = True
        Me.txtRegimen.Size = New System.Drawing.Size(493, 20)
        Me.txtRegimen.TabIndex = 147
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(4, 447)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(49, 13)
        Me.Label41.TabIndex = 146
        Me.Label41.Text = "Regimen"
        '
        'btnBuscarRutaLOGS
        '
        Me.btnBuscarRutaLOGS.Image = CType(resources.GetObject("btnBuscarRutaLOGS.Image"), System.Drawing.Image)
        Me.btnBuscarRutaLOGS.Location = New System.Drawing.Point(688, 88)
        Me.btnBuscarRutaLOGS.Name = "btnBuscarRutaLOGS"
        Me.btnBuscarRutaLOGS.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRutaLOGS.TabIndex = 128
        Me.btnBuscarRutaLOGS.UseVisualStyleBackColor = True
        '
        'txtRutaLOGS
        '
        Me.txtRutaLOGS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRutaLOGS.Enabled = False
        Me.txtRutaLOGS.Location = New System.Drawing.Point(93, 88)
        Me.txtRutaLOGS.MaxLength = 254
        Me.txtRutaLOGS.Name = "txtRutaLOGS"
        Me.txtRutaLOGS.ReadOnly = True
        Me.txtRutaLOGS.Size = New System.Drawing.Size(589, 20)
        Me.txtRutaLOGS.TabIndex = 127
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(4, 91)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(62, 13)
        Me.Label38.TabIndex = 126
        Me.Label38.Text = "Ruta LOGS"
        '
        'btnBuscarRutaXML
        '
        Me.btnBuscarRutaXML.Image = CType(resources.GetObject("btnBuscarRutaXML.Image"), System.Drawing.Image)
        Me.btnBuscarRutaXML.Location = New System.Drawing.Point(688, 61)
        Me.btnBuscarRutaXML.Name = "btnBuscarRutaXML"
        Me.btnBuscarRutaXML.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRutaXML.TabIndex = 125
        Me.btnBuscarRutaXML.UseVisualStyleBackColor = True
        '
        'txtRutaXML
        '
        Me.txtRutaXML.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRutaXML.Enabled = False
        Me.txtRutaXML.Location = New System.Drawing.Point(93, 62)
        Me.txtRutaXML.MaxLength = 254
        Me.txtRutaXML.Name = "txtRutaXML"
        Me.txtRutaXML.ReadOnly = True
        Me.txtRutaXML.Size = New System.Drawing.Size(589, 20)
        Me.txtRutaXML.TabIndex = 124
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(4, 65)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(55, 13)
        Me.Label37.TabIndex = 123
        Me.Label37.Text = "Ruta XML"
        '
        'btnBuscarRutaPDF
        '
        Me.btnBuscarRutaPDF.Image = CType(resources.GetObject("btnBuscarRutaPDF.Image"), System.Drawing.Image)
        Me.btnBuscarRutaPDF.Location = New System.Drawing.Point(688, 36)
        Me.btnBuscarRutaPDF.Name = "btnBuscarRutaPDF"
        Me.btnBuscarRutaPDF.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRutaPDF.TabIndex = 122
        Me.btnBuscarRutaPDF.UseVisualStyleBackColor = True
        '
        'txtRutaPDF
        '
        Me.txtRutaPDF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRutaPDF.Enabled = False
        Me.txtRutaPDF.Location = New System.Drawing.Point(93, 37)
        Me.txtRutaPDF.MaxLength = 254
        Me.txtRutaPDF.Name = "txtRutaPDF"
        Me.txtRutaPDF.ReadOnly = True
        Me.txtRutaPDF.Size = New System.Drawing.Size(589, 20)
        Me.txtRutaPDF.TabIndex = 121
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(4, 40)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(54, 13)
        Me.Label36.TabIndex = 120
        Me.Label36.Text = "Ruta PDF"
        '
        'btnValidaEmitirFacturas
        '
        Me.btnValidaEmitirFacturas.Enabled = False
        Me.btnValidaEmitirFacturas.Location = New System.Drawing.Point(93, 409)
        Me.btnValidaEmitirFacturas.Name = "btnValidaEmitirFacturas"
        Me.btnValidaEmitirFacturas.Size = New System.Drawing.Size(589, 23)
        Me.btnValidaEmitirFacturas.TabIndex = 145
        Me.btnValidaEmitirFacturas.Text = "Valida poder emitir facturas"
        Me.btnValidaEmitirFacturas.UseVisualStyleBackColor = True
        '
        'btnQuitarNumeroCer
        '
        Me.btnQuitarNumeroCer.Location = New System.Drawing.Point(632, 217)
        Me.btnQuitarNumeroCer.Name = "btnQuitarNumeroCer"
        Me.btnQuitarNumeroCer.Size = New System.Drawing.Size(50, 23)
        Me.btnQuitarNumeroCer.TabIndex = 138
        Me.btnQuitarNumeroCer.Text = "Quitar"
        Me.btnQuitarNumeroCer.UseVisualStyleBackColor = True
        '
        'txtNombreArchivoCer
        '
        Me.txtNombreArchivoCer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreArchivoCer.Enabled = False
        Me.txtNombreArchivoCer.Location = New System.Drawing.Point(93, 247)
        Me.txtNombreArchivoCer.MaxLength = 254
        Me.txtNombreArchivoCer.Name = "txtNombreArchivoCer"
        Me.txtNombreArchivoCer.ReadOnly = True
        Me.txtNombreArchivoCer.Size = New System.Drawing.Size(589, 20)
        Me.txtNombreArchivoCer.TabIndex = 140
        '
        'txtNombreArchivoKey
        '
        Me.txtNombreArchivoKey.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreArchivoKey.Enabled = False
        Me.txtNombreArchivoKey.Location = New System.Drawing.Point(93, 143)
        Me.txtNombreArchivoKey.MaxLength = 254
        Me.txtNombreArchivoKey.Name = "txtNombreArchivoKey"
        Me.txtNombreArchivoKey.ReadOnly = True
        Me.txtNombreArchivoKey.Size = New System.Drawing.Size(589, 20)
        Me.txtNombreArchivoKey.TabIndex = 130
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(208, 273)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(367, 13)
        Me.Label69.TabIndex = 142
        Me.Label69.Text = "(Se muestra en forma parcial para comprobar que si hay un archivo cargado)"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(208, 169)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(367, 13)
        Me.Label68.TabIndex = 132
        Me.Label68.Text = "(Se muestra en forma parcial para comprobar que si hay un archivo cargado)"
        '
        'btnBuscarRutaUtilerias
        '
        Me.btnBuscarRutaUtilerias.Image = CType(resources.GetObject("btnBuscarRutaUtilerias.Image"), System.Drawing.Image)
        Me.btnBuscarRutaUtilerias.Location = New System.Drawing.Point(688, 12)
        Me.btnBuscarRutaUtilerias.Name = "btnBuscarRutaUtilerias"
        Me.btnBuscarRutaUtilerias.Size = New System.Drawing.Size(36, 20)
        Me.btnBuscarRutaUtilerias.TabIndex = 119
        Me.btnBuscarRutaUtilerias.UseVisualStyleBackColor = True
        '
        'txtRutaUtilerias
        '
        Me.txtRutaUtilerias.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRutaUtilerias.Enabled = False
        Me.txtRutaUtilerias.Location = New System.Drawing.Point(93, 13)
        Me.txtRutaUtilerias.MaxLength = 254
        Me.txtRutaUtilerias.Name = "txtRutaUtilerias"
        Me.txtRutaUtilerias.ReadOnly = True
        Me.txtRutaUtilerias.Size = New System.Drawing.Size(589, 20)
        Me.txtRutaUtilerias.TabIndex = 118
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(4, 16)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(83, 13)
        Me.Label107.TabIndex = 117
        Me.Label107.Text = "Ruta de utilerias"
        '
        'btnQuitarArchivoCer
        '
        Me.btnQuitarArchivoCer.Location = New System.Drawing.Point(632, 270)
        Me.btnQuitarArchivoCer.Name = "btnQuitarArchivoCer"
        Me.btnQuitarArchivoCer.Size = New System.Drawing.Size(50, 23)
        Me.btnQuitarArchivoCer.TabIndex = 144
        Me.btnQuitarArchivoCer.Text = "Quitar"
        Me.btnQuitarArchivoCer.UseVisualStyleBackColor = True
        '
        'btnCargarArchivoCer
        '
        Me.btnCargarArchivoCer.Location = New System.Drawing.Point(581, 270)
        Me.btnCargarArchivoCer.Name = "btnCargarArchivoCer"
        Me.btnCargarArchivoCer.Size = New System.Drawing.Size(50, 23)
        Me.btnCargarArchivoCer.TabIndex = 143
        Me.btnCargarArchivoCer.Text = "Cargar"
        Me.btnCargarArchivoCer.UseVisualStyleBackColor = True
        '
        'txtArchivoCer
        '
        Me.txtArchivoCer.Enabled = False
        Me.txtArchivoCer.Location = New System.Drawing.Point(93, 270)
        Me.txtArchivoCer.MaxLength = 254
        Me.txtArchivoCer.Multiline = True
        Me.txtArchivoCer.Name = "txtArchivoCer"
        Me.txtArchivoCer.ReadOnly = True
        Me.txtArchivoCer.Size = New System.Drawing.Size(109, 22)
        Me.txtArchivoCer.TabIndex = 141
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(4, 250)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(64, 13)
        Me.Label102.TabIndex = 139
        Me.Label102.Text = "Archivo .cer"
        '
        'btnBuscarNumeroDeCertificado
        '
        Me.btnBuscarNumeroDeCertificado.Location = New System.Drawing.Point(581, 217)
        Me.btnBuscarNumeroDeCertificado.Name = "btnBuscarNumeroDeCertificado"
        Me.btnBuscarNumeroDeCertificado.Size = New System.Drawing.Size(50, 23)
        Me.btnBuscarNumeroDeCertificado.TabIndex = 137
        Me.btnBuscarNumeroDeCertificado.Text = "Buscar"
        Me.btnBuscarNumeroDeCertificado.UseVisualStyleBackColor = True
        '
        'txtNumeroDeCertificado
        '
        Me.txtNumeroDeCertificado.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumeroDeCertificado.Enabled = False
        Me.txtNumeroDeCertificado.Location = New System.Drawing.Point(93, 218)
        Me.txtNumeroDeCertificado.MaxLength = 254
        Me.txtNumeroDeCertificado.Name = "txtNumeroDeCertificado"
        Me.txtNumeroDeCertificado.ReadOnly = True
        Me.txtNumeroDeCertificado.Size = New System.Drawing.Size(479, 20)
        Me.txtNumeroDeCertificado.TabIndex = 136
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(4, 212)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(66, 29)
        Me.Label101.TabIndex = 135
        Me.Label101.Text = "Número de Certificado"
        '
        'btnQuitarArchivoKey
        '
        Me.btnQuitarArchivoKey.Location = New System.Drawing.Point(632, 166)
        Me.btnQuitarArchivoKey.Name = "btnQuitarArchivoKey"
        Me.btnQuitarArchivoKey.Size = New System.Drawing.Size(50, 23)
        Me.btnQuitarArchivoKey.TabIndex = 134
        Me.btnQuitarArchivoKey.Text = "Quitar"
        Me.btnQuitarArchivoKey.UseVisualStyleBackColor = True
        '
        'btnCargarArchivoKey
        '
        Me.btnCargarArchivoKey.Location = New System.Drawing.Point(581, 166)
        Me.btnCargarArchivoKey.Name = "btnCargarArchivoKey"
        Me.btnCargarArchivoKey.Size = New System.Drawing.Size(50, 23)
        Me.btnCargarArchivoKey.TabIndex = 133
        Me.btnCargarArchivoKey.Text = "Cargar"
        Me.btnCargarArchivoKey.UseVisualStyleBackColor = True
        '
        'txtArchivoKey
        '
        Me.txtArchivoKey.Enabled = False
        Me.txtArchivoKey.Location = New System.Drawing.Point(93, 166)
        Me.txtArchivoKey.MaxLength = 254
        Me.txtArchivoKey.Multiline = True
        Me.txtArchivoKey.Name = "txtArchivoKey"
        Me.txtArchivoKey.ReadOnly = True
        Me.txtArchivoKey.Size = New System.Drawing.Size(109, 22)
        Me.txtArchivoKey.TabIndex = 131
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(4, 146)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(66, 13)
        Me.Label100.TabIndex = 129
        Me.Label100.Text = "Archivo .key"
        '
        'TabTimbresSAT
        '
        Me.TabTimbresSAT.Controls.Add(Me.GroupBox11)
        Me.TabTimbresSAT.Location = New System.Drawing.Point(4, 22)
        Me.TabTimbresSAT.Name = "TabTimbresSAT"
        Me.TabTimbresSAT.Size = New System.Drawing.Size(743, 508)
        Me.TabTimbresSAT.TabIndex = 10
        Me.TabTimbresSAT.Text = "Timbres SAT"
        Me.TabTimbresSAT.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.tbCliente)
        Me.GroupBox11.Controls.Add(Me.Label81)
        Me.GroupBox11.Controls.Add(Me.Button1)
        Me.GroupBox11.Controls.Add(Me.fgTimbres)
        Me.GroupBox11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox11.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(743, 508)
        Me.GroupBox11.TabIndex = 153
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Control de timbres"
        '
        'tbCliente
        '
        Me.tbCliente.Enabled = False
        Me.tbCliente.Location = New System.Drawing.Point(59, 25)
        Me.tbCliente.Name = "tbCliente"
        Me.tbCliente.ReadOnly = True
        Me.tbCliente.Size = New System.Drawing.Size(60, 20)
        Me.tbCliente.TabIndex = 148
        Me.tbCliente.TabStop = False
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(6, 28)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(50, 13)
        Me.Label81.TabIndex = 147
        Me.Label81.Text = "Cliente:"
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(121, 23)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(245, 23)
        Me.Button1.TabIndex = 149
        Me.Button1.Text = "Comprar timbres"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'fgTimbres
        '
        Me.fgTimbres.AllowEditing = False
        Me.fgTimbres.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgTimbres.ColumnInfo = resources.GetString("fgTimbres.ColumnInfo")
        Me.fgTimbres.Location = New System.Drawing.Point(6, 52)
        Me.fgTimbres.Name = "fgTimbres"
        Me.fgTimbres.Rows.Count = 1
        Me.fgTimbres.Rows.DefaultSize = 19
        Me.fgTimbres.Size = New System.Drawing.Size(731, 450)
        Me.fgTimbres.StyleInfo = resources.GetString("fgTimbres.StyleInfo")
        Me.fgTimbres.TabIndex = 150
        Me.fgTimbres.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'chkActivo
        '
        Me.chkActivo.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkActivo.AutoSize = True
        Me.chkActivo.Location = New System.Drawing.Point(835, 59)
        Me.chkActivo.Name = "chkActivo"
        Me.chkActivo.Size = New System.Drawing.Size(31, 23)
        Me.chkActivo.TabIndex = 6
        Me.chkActivo.Text = "No"
        Me.chkActivo.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(762, 64)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Activo"
        '
        'chkExpedidor
        '
        Me.chkExpedidor.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkExpedidor.AutoSize = True
        Me.chkExpedidor.Location = New System.Drawing.Point(835, 87)
        Me.chkExpedidor.Name = "chkExpedidor"
        Me.chkExpedidor.Size = New System.Drawing.Size(31, 23)
        Me.chkExpedidor.TabIndex = 8
        Me.chkExpedidor.Text = "No"
        Me.chkExpedidor.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(762, 92)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 13)
        Me.Label28.TabIndex = 7
        Me.Label28.Text = "Solo expide"
        '
        'txtUsuario
        '
        Me.txtUsuario.Enabled = False
        Me.txtUsuario.Location = New System.Drawing.Point(762, 157)
        Me.txtUsuario.MaxLength = 15
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(135, 20)
        Me.txtUsuario.TabIndex = 10
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(805, 137)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(43, 13)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "Usuario"
        '
        'txtFechaDeActualizacion
        '
        Me.txtFechaDeActualizacion.Enabled = False
        Me.txtFechaDeActualizacion.Location = New System.Drawing.Point(762, 200)
        Me.txtFechaDeActualizacion.MaxLength = 15
        Me.txtFechaDeActualizacion.Name = "txtFechaDeActualizacion"
        Me.txtFechaDeActualizacion.Size = New System.Drawing.Size(135, 20)
        Me.txtFechaDeActualizacion.TabIndex = 12
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(771, 183)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(118, 13)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "Fecha de Actualización"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(821, 509)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 14
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnNuevo
        '
        Me.btnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNuevo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNuevo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNuevo.Location = New System.Drawing.Point(760, 509)
        Me.btnNuevo.Name = "btnNuevo"
        Me.btnNuevo.Size = New System.Drawing.Size(62, 62)
        Me.btnNuevo.TabIndex = 13
        Me.btnNuevo.Text = "Nuevo"
        Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNuevo.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelar.Location = New System.Drawing.Point(882, 509)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
        Me.btnCancelar.TabIndex = 15
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnBorrar
        '
        Me.btnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBorrar.Location = New System.Drawing.Point(821, 509)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(62, 62)
        Me.btnBorrar.TabIndex = 65
        Me.btnBorrar.Text = "Borrar"
        Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'btnModificar
        '
        Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnModificar.Location = New System.Drawing.Point(760, 509)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(62, 62)
        Me.btnModificar.TabIndex = 63
        Me.btnModificar.Text = "Modificar"
        Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModificar.UseVisualStyleBackColor = True
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'ucAlmacen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnNuevo)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.txtFechaDeActualizacion)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtUsuario)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.chkExpedidor)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.chkActivo)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TabAlmacen)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.txtAlmacen)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ucAlmacen"
        Me.Size = New System.Drawing.Size(947, 574)
        Me.TabAlmacen.ResumeLayout(False)
        Me.TabDatosPersonales.ResumeLayout(False)
        Me.TabDatosPersonales.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.pbLogotipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabConsecutivos.ResumeLayout(False)
        Me.TabConsecutivos.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.TabConfiguracion.ResumeLayout(False)
        Me.TabConfiguracion.PerformLayout()
        CType(Me.dgvCuentasBancarias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabProductos.ResumeLayout(False)
        Me.TabProductos.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabVentas.ResumeLayout(False)
        Me.TabVentas.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabInventarios.ResumeLayout(False)
        Me.TabInventarios.PerformLayout()
        Me.TabTraspasos.ResumeLayout(False)
        Me.TabTraspasos.PerformLayout()
        Me.TabVarios.ResumeLayout(False)
        Me.TabVarios.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabSAT.ResumeLayout(False)
        Me.TabSAT.PerformLayout()
        Me.TabTimbresSAT.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.fgTimbres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
