Partial Class ucCajas
  Inherits System.Windows.Forms.UserControl

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCajas))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.btnBuscar = New System.Windows.Forms.Button()
    Me.txtNumero = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.cboAlmacenes = New C1.Win.C1List.C1Combo()
    Me.TabConfiguraciones = New C1.Win.C1Command.C1DockingTab()
    Me.tabGeneral = New C1.Win.C1Command.C1DockingTabPage()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.rbCaja = New System.Windows.Forms.RadioButton()
    Me.rbGeneral = New System.Windows.Forms.RadioButton()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.txtUbicacion = New System.Windows.Forms.TextBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtNombreDeGrupo = New System.Windows.Forms.TextBox()
    Me.txtGrupo = New System.Windows.Forms.TextBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.btnDesasignar = New System.Windows.Forms.Button()
    Me.btnAsignar = New System.Windows.Forms.Button()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.lbNoAsignados = New System.Windows.Forms.ListBox()
    Me.lbAsignados = New System.Windows.Forms.ListBox()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.chkImpresionPPLB = New System.Windows.Forms.CheckBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.chkMostrarCodigo = New System.Windows.Forms.CheckBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.rbNota = New System.Windows.Forms.RadioButton()
    Me.rbTicket = New System.Windows.Forms.RadioButton()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.tabConsecutivos = New C1.Win.C1Command.C1DockingTabPage()
    Me.GroupBox12 = New System.Windows.Forms.GroupBox()
    Me.Label24 = New System.Windows.Forms.Label()
    Me.Label21 = New System.Windows.Forms.Label()
    Me.Label25 = New System.Windows.Forms.Label()
    Me.Label22 = New System.Windows.Forms.Label()
    Me.txtConsecutivoRetenciones = New System.Windows.Forms.TextBox()
    Me.txtSerieRetenciones = New System.Windows.Forms.TextBox()
    Me.txtConsecutivoTraslados = New System.Windows.Forms.TextBox()
    Me.Label26 = New System.Windows.Forms.Label()
    Me.txtSerieTraslados = New System.Windows.Forms.TextBox()
    Me.Label23 = New System.Windows.Forms.Label()
    Me.Label18 = New System.Windows.Forms.Label()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.txtConsecutivoCDP = New System.Windows.Forms.TextBox()
    Me.txtSerieCDP = New System.Windows.Forms.TextBox()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.txtConsecutivoNDC = New System.Windows.Forms.TextBox()
    Me.txtSerieNDC = New System.Windows.Forms.TextBox()
    Me.Label17 = New System.Windows.Forms.Label()
    Me.Label15 = New System.Windows.Forms.Label()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.txtConsecutivoFacturas = New System.Windows.Forms.TextBox()
    Me.txtSerieFacturas = New System.Windows.Forms.TextBox()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.tabEncabezadosYLeyendas = New C1.Win.C1Command.C1DockingTabPage()
    Me.dtEncabezadosYLeyendas = New C1.Win.C1Command.C1DockingTab()
    Me.tabCTickets = New C1.Win.C1Command.C1DockingTabPage()
    Me.GroupBox5 = New System.Windows.Forms.GroupBox()
    Me.fgLeyendaT = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.cboLeyendaT = New C1.Win.C1List.C1Combo()
    Me.GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.fgMembreteT = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.cboMembreteT = New C1.Win.C1List.C1Combo()
    Me.tabCNotasDeCredito = New C1.Win.C1Command.C1DockingTabPage()
    Me.GroupBox6 = New System.Windows.Forms.GroupBox()
    Me.fgLeyendaNDC = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.cboLeyendaNDC = New C1.Win.C1List.C1Combo()
    Me.GroupBox7 = New System.Windows.Forms.GroupBox()
    Me.fgMembreteNDC = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.cboMembreteNDC = New C1.Win.C1List.C1Combo()
    Me.tabCValesDeCaja = New C1.Win.C1Command.C1DockingTabPage()
    Me.GroupBox8 = New System.Windows.Forms.GroupBox()
    Me.fgLeyendaVDC = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.cboLeyendaVDC = New C1.Win.C1List.C1Combo()
    Me.GroupBox9 = New System.Windows.Forms.GroupBox()
    Me.fgMembreteVDC = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.cboMembreteVDC = New C1.Win.C1List.C1Combo()
    Me.TabCCotizaciones = New C1.Win.C1Command.C1DockingTabPage()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.fgLeyendaCot = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.CboLeyendaCot = New C1.Win.C1List.C1Combo()
    Me.GroupBox11 = New System.Windows.Forms.GroupBox()
    Me.fgMembreteCot = New C1.Win.C1FlexGrid.C1FlexGrid()
    Me.CboMembreteCot = New C1.Win.C1List.C1Combo()
    Me.tabImpresoras = New C1.Win.C1Command.C1DockingTabPage()
    Me.GroupBox10 = New System.Windows.Forms.GroupBox()
    Me.dgvImpresoras = New System.Windows.Forms.DataGridView()
    Me.BuscarImpresora = New System.Windows.Forms.DataGridViewButtonColumn()
    Me.NombreImpresora = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.btnBorrar = New System.Windows.Forms.Button()
    Me.btnModificar = New System.Windows.Forms.Button()
    Me.btnNuevo = New System.Windows.Forms.Button()
    Me.btnAceptar = New System.Windows.Forms.Button()
    Me.btnCancelar = New System.Windows.Forms.Button()
    Me.pdImpresoras = New System.Windows.Forms.PrintDialog()
    CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TabConfiguraciones, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabConfiguraciones.SuspendLayout()
    Me.tabGeneral.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.tabConsecutivos.SuspendLayout()
    Me.GroupBox12.SuspendLayout()
    Me.tabEncabezadosYLeyendas.SuspendLayout()
    CType(Me.dtEncabezadosYLeyendas, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.dtEncabezadosYLeyendas.SuspendLayout()
    Me.tabCTickets.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    CType(Me.fgLeyendaT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboLeyendaT, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox4.SuspendLayout()
    CType(Me.fgMembreteT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboMembreteT, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabCNotasDeCredito.SuspendLayout()
    Me.GroupBox6.SuspendLayout()
    CType(Me.fgLeyendaNDC, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboLeyendaNDC, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox7.SuspendLayout()
    CType(Me.fgMembreteNDC, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboMembreteNDC, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabCValesDeCaja.SuspendLayout()
    Me.GroupBox8.SuspendLayout()
    CType(Me.fgLeyendaVDC, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboLeyendaVDC, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox9.SuspendLayout()
    CType(Me.fgMembreteVDC, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboMembreteVDC, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabCCotizaciones.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    CType(Me.fgLeyendaCot, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.CboLeyendaCot, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox11.SuspendLayout()
    CType(Me.fgMembreteCot, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.CboMembreteCot, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabImpresoras.SuspendLayout()
    Me.GroupBox10.SuspendLayout()
    CType(Me.dgvImpresoras, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnBuscar
    '
    Me.btnBuscar.Location = New System.Drawing.Point(122, 30)
    Me.btnBuscar.Name = "btnBuscar"
    Me.btnBuscar.Size = New System.Drawing.Size(29, 20)
    Me.btnBuscar.TabIndex = 5
    Me.btnBuscar.UseVisualStyleBackColor = True
    '
    'txtNumero
    '
    Me.txtNumero.Location = New System.Drawing.Point(60, 30)
    Me.txtNumero.Name = "txtNumero"
    Me.txtNumero.Size = New System.Drawing.Size(56, 20)
    Me.txtNumero.TabIndex = 4
    Me.txtNumero.Text = "0"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(5, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(48, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Almacen"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(5, 33)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(28, 13)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "Caja"
    '
    'cboAlmacenes
    '
    Me.cboAlmacenes.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.cboAlmacenes.AllowColMove = False
    Me.cboAlmacenes.AllowSort = False
    Me.cboAlmacenes.AlternatingRows = True
    Me.cboAlmacenes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboAlmacenes.AutoCompletion = True
    Me.cboAlmacenes.AutoDropDown = True
    Me.cboAlmacenes.AutoSelect = True
    Me.cboAlmacenes.Caption = ""
    Me.cboAlmacenes.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboAlmacenes.ColumnHeaders = False
    Me.cboAlmacenes.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.cboAlmacenes.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.cboAlmacenes.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.cboAlmacenes.EditorBackColor = System.Drawing.SystemColors.Window
    Me.cboAlmacenes.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboAlmacenes.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.cboAlmacenes.Images.Add(CType(resources.GetObject("cboAlmacenes.Images"), System.Drawing.Image))
    Me.cboAlmacenes.Location = New System.Drawing.Point(60, 6)
    Me.cboAlmacenes.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.cboAlmacenes.MatchEntryTimeout = CType(2000, Long)
    Me.cboAlmacenes.MaxDropDownItems = CType(5, Short)
    Me.cboAlmacenes.MaxLength = 100
    Me.cboAlmacenes.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.cboAlmacenes.Name = "cboAlmacenes"
    Me.cboAlmacenes.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.cboAlmacenes.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.cboAlmacenes.Size = New System.Drawing.Size(399, 21)
    Me.cboAlmacenes.TabIndex = 2
    Me.cboAlmacenes.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.cboAlmacenes.PropBag = resources.GetString("cboAlmacenes.PropBag")
    '
    'TabConfiguraciones
    '
    Me.TabConfiguraciones.Controls.Add(Me.tabGeneral)
    Me.TabConfiguraciones.Controls.Add(Me.tabConsecutivos)
    Me.TabConfiguraciones.Controls.Add(Me.tabEncabezadosYLeyendas)
    Me.TabConfiguraciones.Controls.Add(Me.tabImpresoras)
    Me.TabConfiguraciones.Location = New System.Drawing.Point(11, 62)
    Me.TabConfiguraciones.Name = "TabConfiguraciones"
    Me.TabConfiguraciones.Size = New System.Drawing.Size(448, 434)
    Me.TabConfiguraciones.TabIndex = 6
    Me.TabConfiguraciones.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
    Me.TabConfiguraciones.VisualStyle = C1.Win.C1Command.VisualStyle.Office2010Blue
    Me.TabConfiguraciones.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
    '
    'tabGeneral
    '
    Me.tabGeneral.Controls.Add(Me.Label13)
    Me.tabGeneral.Controls.Add(Me.rbCaja)
    Me.tabGeneral.Controls.Add(Me.rbGeneral)
    Me.tabGeneral.Controls.Add(Me.Label9)
    Me.tabGeneral.Controls.Add(Me.GroupBox1)
    Me.tabGeneral.Controls.Add(Me.GroupBox3)
    Me.tabGeneral.Location = New System.Drawing.Point(1, 24)
    Me.tabGeneral.Name = "tabGeneral"
    Me.tabGeneral.Size = New System.Drawing.Size(446, 409)
    Me.tabGeneral.TabIndex = 0
    Me.tabGeneral.Text = "General"
    '
    'Label13
    '
    Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label13.ForeColor = System.Drawing.Color.SteelBlue
    Me.Label13.Location = New System.Drawing.Point(12, 381)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(425, 28)
    Me.Label13.TabIndex = 9
    Me.Label13.Text = "Recuerde usar diferente letra para cada caja si usa consecutivos a nivel caja. O " & _
    "use una combinacion de letra y caja. Ej: A1 o A01 etc."
    '
    'rbCaja
    '
    Me.rbCaja.AutoSize = True
    Me.rbCaja.Enabled = False
    Me.rbCaja.Location = New System.Drawing.Point(387, 313)
    Me.rbCaja.Name = "rbCaja"
    Me.rbCaja.Size = New System.Drawing.Size(46, 17)
    Me.rbCaja.TabIndex = 4
    Me.rbCaja.Text = "Caja"
    Me.rbCaja.UseVisualStyleBackColor = True
    '
    'rbGeneral
    '
    Me.rbGeneral.AutoSize = True
    Me.rbGeneral.Checked = True
    Me.rbGeneral.Enabled = False
    Me.rbGeneral.Location = New System.Drawing.Point(326, 313)
    Me.rbGeneral.Name = "rbGeneral"
    Me.rbGeneral.Size = New System.Drawing.Size(62, 17)
    Me.rbGeneral.TabIndex = 3
    Me.rbGeneral.TabStop = True
    Me.rbGeneral.Text = "General"
    Me.rbGeneral.UseVisualStyleBackColor = True
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(12, 315)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(183, 13)
    Me.Label9.TabIndex = 2
    Me.Label9.Text = "Usar consecutivo de facturas a nivel:"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.txtUbicacion)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Controls.Add(Me.txtNombreDeGrupo)
    Me.GroupBox1.Controls.Add(Me.txtGrupo)
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.btnDesasignar)
    Me.GroupBox1.Controls.Add(Me.btnAsignar)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Controls.Add(Me.lbNoAsignados)
    Me.GroupBox1.Controls.Add(Me.lbAsignados)
    Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(437, 214)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    '
    'txtUbicacion
    '
    Me.txtUbicacion.Location = New System.Drawing.Point(94, 190)
    Me.txtUbicacion.Name = "txtUbicacion"
    Me.txtUbicacion.ReadOnly = True
    Me.txtUbicacion.Size = New System.Drawing.Size(337, 20)
    Me.txtUbicacion.TabIndex = 10
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(10, 194)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(55, 13)
    Me.Label6.TabIndex = 9
    Me.Label6.Text = "Ubicacion"
    '
    'txtNombreDeGrupo
    '
    Me.txtNombreDeGrupo.Location = New System.Drawing.Point(156, 167)
    Me.txtNombreDeGrupo.Name = "txtNombreDeGrupo"
    Me.txtNombreDeGrupo.ReadOnly = True
    Me.txtNombreDeGrupo.Size = New System.Drawing.Size(275, 20)
    Me.txtNombreDeGrupo.TabIndex = 8
    '
    'txtGrupo
    '
    Me.txtGrupo.Location = New System.Drawing.Point(94, 167)
    Me.txtGrupo.Name = "txtGrupo"
    Me.txtGrupo.ReadOnly = True
    Me.txtGrupo.Size = New System.Drawing.Size(56, 20)
    Me.txtGrupo.TabIndex = 7
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(10, 171)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(78, 13)
    Me.Label5.TabIndex = 6
    Me.Label5.Text = "Grupo/Nombre"
    '
    'btnDesasignar
    '
    Me.btnDesasignar.Location = New System.Drawing.Point(198, 110)
    Me.btnDesasignar.Name = "btnDesasignar"
    Me.btnDesasignar.Size = New System.Drawing.Size(40, 27)
    Me.btnDesasignar.TabIndex = 3
    Me.btnDesasignar.Text = "-->"
    Me.btnDesasignar.UseVisualStyleBackColor = True
    '
    'btnAsignar
    '
    Me.btnAsignar.Location = New System.Drawing.Point(198, 77)
    Me.btnAsignar.Name = "btnAsignar"
    Me.btnAsignar.Size = New System.Drawing.Size(40, 27)
    Me.btnAsignar.TabIndex = 2
    Me.btnAsignar.Text = "<--"
    Me.btnAsignar.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(238, 12)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(112, 13)
    Me.Label4.TabIndex = 4
    Me.Label4.Text = "Cajeros NO asignados"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(6, 12)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(93, 13)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Cajeros asignados"
    '
    'lbNoAsignados
    '
    Me.lbNoAsignados.FormattingEnabled = True
    Me.lbNoAsignados.Location = New System.Drawing.Point(241, 30)
    Me.lbNoAsignados.Name = "lbNoAsignados"
    Me.lbNoAsignados.Size = New System.Drawing.Size(190, 134)
    Me.lbNoAsignados.TabIndex = 5
    '
    'lbAsignados
    '
    Me.lbAsignados.FormattingEnabled = True
    Me.lbAsignados.Location = New System.Drawing.Point(6, 30)
    Me.lbAsignados.Name = "lbAsignados"
    Me.lbAsignados.Size = New System.Drawing.Size(190, 134)
    Me.lbAsignados.TabIndex = 1
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.chkImpresionPPLB)
    Me.GroupBox3.Controls.Add(Me.Label8)
    Me.GroupBox3.Controls.Add(Me.chkMostrarCodigo)
    Me.GroupBox3.Controls.Add(Me.Label7)
    Me.GroupBox3.Controls.Add(Me.rbNota)
    Me.GroupBox3.Controls.Add(Me.rbTicket)
    Me.GroupBox3.Controls.Add(Me.Label10)
    Me.GroupBox3.Location = New System.Drawing.Point(6, 215)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(437, 92)
    Me.GroupBox3.TabIndex = 1
    Me.GroupBox3.TabStop = False
    '
    'chkImpresionPPLB
    '
    Me.chkImpresionPPLB.Appearance = System.Windows.Forms.Appearance.Button
    Me.chkImpresionPPLB.Location = New System.Drawing.Point(320, 61)
    Me.chkImpresionPPLB.Name = "chkImpresionPPLB"
    Me.chkImpresionPPLB.Size = New System.Drawing.Size(104, 24)
    Me.chkImpresionPPLB.TabIndex = 6
    Me.chkImpresionPPLB.Text = "No"
    Me.chkImpresionPPLB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.chkImpresionPPLB.UseVisualStyleBackColor = True
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(6, 67)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(82, 13)
    Me.Label8.TabIndex = 5
    Me.Label8.Text = "Impresion PPLB"
    '
    'chkMostrarCodigo
    '
    Me.chkMostrarCodigo.Appearance = System.Windows.Forms.Appearance.Button
    Me.chkMostrarCodigo.Location = New System.Drawing.Point(320, 35)
    Me.chkMostrarCodigo.Name = "chkMostrarCodigo"
    Me.chkMostrarCodigo.Size = New System.Drawing.Size(104, 24)
    Me.chkMostrarCodigo.TabIndex = 4
    Me.chkMostrarCodigo.Text = "No"
    Me.chkMostrarCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.chkMostrarCodigo.UseVisualStyleBackColor = True
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(6, 41)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(212, 13)
    Me.Label7.TabIndex = 3
    Me.Label7.Text = "Mostrar codigo del producto en la impresion"
    '
    'rbNota
    '
    Me.rbNota.AutoSize = True
    Me.rbNota.Location = New System.Drawing.Point(379, 14)
    Me.rbNota.Name = "rbNota"
    Me.rbNota.Size = New System.Drawing.Size(48, 17)
    Me.rbNota.TabIndex = 2
    Me.rbNota.TabStop = True
    Me.rbNota.Text = "Nota"
    Me.rbNota.UseVisualStyleBackColor = True
    '
    'rbTicket
    '
    Me.rbTicket.AutoSize = True
    Me.rbTicket.Location = New System.Drawing.Point(318, 14)
    Me.rbTicket.Name = "rbTicket"
    Me.rbTicket.Size = New System.Drawing.Size(55, 17)
    Me.rbTicket.TabIndex = 1
    Me.rbTicket.TabStop = True
    Me.rbTicket.Text = "Ticket"
    Me.rbTicket.UseVisualStyleBackColor = True
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(6, 16)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(108, 13)
    Me.Label10.TabIndex = 0
    Me.Label10.Text = "Documento a imprimir"
    '
    'tabConsecutivos
    '
    Me.tabConsecutivos.Controls.Add(Me.GroupBox12)
    Me.tabConsecutivos.Location = New System.Drawing.Point(1, 24)
    Me.tabConsecutivos.Name = "tabConsecutivos"
    Me.tabConsecutivos.Size = New System.Drawing.Size(446, 409)
    Me.tabConsecutivos.TabIndex = 4
    Me.tabConsecutivos.Text = "Consecutivos"
    '
    'GroupBox12
    '
    Me.GroupBox12.Controls.Add(Me.Label24)
    Me.GroupBox12.Controls.Add(Me.Label21)
    Me.GroupBox12.Controls.Add(Me.Label25)
    Me.GroupBox12.Controls.Add(Me.Label22)
    Me.GroupBox12.Controls.Add(Me.txtConsecutivoRetenciones)
    Me.GroupBox12.Controls.Add(Me.txtSerieRetenciones)
    Me.GroupBox12.Controls.Add(Me.txtConsecutivoTraslados)
    Me.GroupBox12.Controls.Add(Me.Label26)
    Me.GroupBox12.Controls.Add(Me.txtSerieTraslados)
    Me.GroupBox12.Controls.Add(Me.Label23)
    Me.GroupBox12.Controls.Add(Me.Label18)
    Me.GroupBox12.Controls.Add(Me.Label19)
    Me.GroupBox12.Controls.Add(Me.txtConsecutivoCDP)
    Me.GroupBox12.Controls.Add(Me.txtSerieCDP)
    Me.GroupBox12.Controls.Add(Me.Label20)
    Me.GroupBox12.Controls.Add(Me.Label12)
    Me.GroupBox12.Controls.Add(Me.Label16)
    Me.GroupBox12.Controls.Add(Me.txtConsecutivoNDC)
    Me.GroupBox12.Controls.Add(Me.txtSerieNDC)
    Me.GroupBox12.Controls.Add(Me.Label17)
    Me.GroupBox12.Controls.Add(Me.Label15)
    Me.GroupBox12.Controls.Add(Me.Label14)
    Me.GroupBox12.Controls.Add(Me.txtConsecutivoFacturas)
    Me.GroupBox12.Controls.Add(Me.txtSerieFacturas)
    Me.GroupBox12.Controls.Add(Me.Label11)
    Me.GroupBox12.Location = New System.Drawing.Point(3, 9)
    Me.GroupBox12.Name = "GroupBox12"
    Me.GroupBox12.Size = New System.Drawing.Size(440, 255)
    Me.GroupBox12.TabIndex = 0
    Me.GroupBox12.TabStop = False
    Me.GroupBox12.Text = "Consecutivos documentos SAT"
    '
    'Label24
    '
    Me.Label24.AutoSize = True
    Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label24.ForeColor = System.Drawing.Color.Red
    Me.Label24.Location = New System.Drawing.Point(332, 211)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(104, 13)
    Me.Label24.TabIndex = 22
    Me.Label24.Text = "(NO puede ser cero)."
    '
    'Label21
    '
    Me.Label21.AutoSize = True
    Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label21.ForeColor = System.Drawing.Color.Red
    Me.Label21.Location = New System.Drawing.Point(332, 164)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(104, 13)
    Me.Label21.TabIndex = 32
    Me.Label21.Text = "(NO puede ser cero)."
    '
    'Label25
    '
    Me.Label25.AutoSize = True
    Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label25.ForeColor = System.Drawing.Color.Black
    Me.Label25.Location = New System.Drawing.Point(68, 211)
    Me.Label25.Name = "Label25"
    Me.Label25.Size = New System.Drawing.Size(149, 13)
    Me.Label25.TabIndex = 21
    Me.Label25.Text = "Número de Retención a tomar"
    '
    'Label22
    '
    Me.Label22.AutoSize = True
    Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label22.ForeColor = System.Drawing.Color.Black
    Me.Label22.Location = New System.Drawing.Point(76, 164)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(141, 13)
    Me.Label22.TabIndex = 31
    Me.Label22.Text = "Número de Traslado a tomar"
    '
    'txtConsecutivoRetenciones
    '
    Me.txtConsecutivoRetenciones.Enabled = False
    Me.txtConsecutivoRetenciones.Location = New System.Drawing.Point(220, 207)
    Me.txtConsecutivoRetenciones.Name = "txtConsecutivoRetenciones"
    Me.txtConsecutivoRetenciones.ReadOnly = True
    Me.txtConsecutivoRetenciones.Size = New System.Drawing.Size(100, 20)
    Me.txtConsecutivoRetenciones.TabIndex = 20
    Me.txtConsecutivoRetenciones.Text = "0"
    Me.txtConsecutivoRetenciones.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtSerieRetenciones
    '
    Me.txtSerieRetenciones.Enabled = False
    Me.txtSerieRetenciones.Location = New System.Drawing.Point(220, 228)
    Me.txtSerieRetenciones.Name = "txtSerieRetenciones"
    Me.txtSerieRetenciones.ReadOnly = True
    Me.txtSerieRetenciones.Size = New System.Drawing.Size(100, 20)
    Me.txtSerieRetenciones.TabIndex = 19
    '
    'txtConsecutivoTraslados
    '
    Me.txtConsecutivoTraslados.Enabled = False
    Me.txtConsecutivoTraslados.Location = New System.Drawing.Point(220, 160)
    Me.txtConsecutivoTraslados.Name = "txtConsecutivoTraslados"
    Me.txtConsecutivoTraslados.ReadOnly = True
    Me.txtConsecutivoTraslados.Size = New System.Drawing.Size(100, 20)
    Me.txtConsecutivoTraslados.TabIndex = 30
    Me.txtConsecutivoTraslados.Text = "0"
    Me.txtConsecutivoTraslados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label26
    '
    Me.Label26.AutoSize = True
    Me.Label26.Location = New System.Drawing.Point(119, 231)
    Me.Label26.Name = "Label26"
    Me.Label26.Size = New System.Drawing.Size(98, 13)
    Me.Label26.TabIndex = 18
    Me.Label26.Text = "Letra de Retencion"
    '
    'txtSerieTraslados
    '
    Me.txtSerieTraslados.Enabled = False
    Me.txtSerieTraslados.Location = New System.Drawing.Point(220, 181)
    Me.txtSerieTraslados.Name = "txtSerieTraslados"
    Me.txtSerieTraslados.ReadOnly = True
    Me.txtSerieTraslados.Size = New System.Drawing.Size(100, 20)
    Me.txtSerieTraslados.TabIndex = 29
    '
    'Label23
    '
    Me.Label23.AutoSize = True
    Me.Label23.Location = New System.Drawing.Point(127, 184)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(90, 13)
    Me.Label23.TabIndex = 28
    Me.Label23.Text = "Letra de Traslado"
    '
    'Label18
    '
    Me.Label18.AutoSize = True
    Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label18.ForeColor = System.Drawing.Color.Red
    Me.Label18.Location = New System.Drawing.Point(332, 117)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(104, 13)
    Me.Label18.TabIndex = 27
    Me.Label18.Text = "(NO puede ser cero)."
    '
    'Label19
    '
    Me.Label19.AutoSize = True
    Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label19.ForeColor = System.Drawing.Color.Black
    Me.Label19.Location = New System.Drawing.Point(10, 117)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(207, 13)
    Me.Label19.TabIndex = 26
    Me.Label19.Text = "Número de Complemento de Pago a tomar"
    '
    'txtConsecutivoCDP
    '
    Me.txtConsecutivoCDP.Enabled = False
    Me.txtConsecutivoCDP.Location = New System.Drawing.Point(220, 113)
    Me.txtConsecutivoCDP.Name = "txtConsecutivoCDP"
    Me.txtConsecutivoCDP.ReadOnly = True
    Me.txtConsecutivoCDP.Size = New System.Drawing.Size(100, 20)
    Me.txtConsecutivoCDP.TabIndex = 25
    Me.txtConsecutivoCDP.Text = "0"
    Me.txtConsecutivoCDP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtSerieCDP
    '
    Me.txtSerieCDP.Enabled = False
    Me.txtSerieCDP.Location = New System.Drawing.Point(220, 134)
    Me.txtSerieCDP.Name = "txtSerieCDP"
    Me.txtSerieCDP.ReadOnly = True
    Me.txtSerieCDP.Size = New System.Drawing.Size(100, 20)
    Me.txtSerieCDP.TabIndex = 24
    '
    'Label20
    '
    Me.Label20.AutoSize = True
    Me.Label20.Location = New System.Drawing.Point(61, 137)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(156, 13)
    Me.Label20.TabIndex = 23
    Me.Label20.Text = "Letra de Complemento de Pago"
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.ForeColor = System.Drawing.Color.Red
    Me.Label12.Location = New System.Drawing.Point(332, 70)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(104, 13)
    Me.Label12.TabIndex = 22
    Me.Label12.Text = "(NO puede ser cero)."
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label16.ForeColor = System.Drawing.Color.Black
    Me.Label16.Location = New System.Drawing.Point(43, 70)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(174, 13)
    Me.Label16.TabIndex = 21
    Me.Label16.Text = "Número de Nota de Crédito a tomar"
    '
    'txtConsecutivoNDC
    '
    Me.txtConsecutivoNDC.Enabled = False
    Me.txtConsecutivoNDC.Location = New System.Drawing.Point(220, 66)
    Me.txtConsecutivoNDC.Name = "txtConsecutivoNDC"
    Me.txtConsecutivoNDC.ReadOnly = True
    Me.txtConsecutivoNDC.Size = New System.Drawing.Size(100, 20)
    Me.txtConsecutivoNDC.TabIndex = 20
    Me.txtConsecutivoNDC.Text = "0"
    Me.txtConsecutivoNDC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtSerieNDC
    '
    Me.txtSerieNDC.Enabled = False
    Me.txtSerieNDC.Location = New System.Drawing.Point(220, 87)
    Me.txtSerieNDC.Name = "txtSerieNDC"
    Me.txtSerieNDC.ReadOnly = True
    Me.txtSerieNDC.Size = New System.Drawing.Size(100, 20)
    Me.txtSerieNDC.TabIndex = 19
    '
    'Label17
    '
    Me.Label17.AutoSize = True
    Me.Label17.Location = New System.Drawing.Point(94, 90)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(123, 13)
    Me.Label17.TabIndex = 18
    Me.Label17.Text = "Letra de Nota de Crédito"
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.ForeColor = System.Drawing.Color.Red
    Me.Label15.Location = New System.Drawing.Point(332, 23)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(104, 13)
    Me.Label15.TabIndex = 17
    Me.Label15.Text = "(NO puede ser cero)."
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.ForeColor = System.Drawing.Color.Black
    Me.Label14.Location = New System.Drawing.Point(84, 23)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(133, 13)
    Me.Label14.TabIndex = 14
    Me.Label14.Text = "Número de factura a tomar"
    '
    'txtConsecutivoFacturas
    '
    Me.txtConsecutivoFacturas.Enabled = False
    Me.txtConsecutivoFacturas.Location = New System.Drawing.Point(220, 19)
    Me.txtConsecutivoFacturas.Name = "txtConsecutivoFacturas"
    Me.txtConsecutivoFacturas.ReadOnly = True
    Me.txtConsecutivoFacturas.Size = New System.Drawing.Size(100, 20)
    Me.txtConsecutivoFacturas.TabIndex = 13
    Me.txtConsecutivoFacturas.Text = "0"
    Me.txtConsecutivoFacturas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtSerieFacturas
    '
    Me.txtSerieFacturas.Enabled = False
    Me.txtSerieFacturas.Location = New System.Drawing.Point(220, 40)
    Me.txtSerieFacturas.Name = "txtSerieFacturas"
    Me.txtSerieFacturas.ReadOnly = True
    Me.txtSerieFacturas.Size = New System.Drawing.Size(100, 20)
    Me.txtSerieFacturas.TabIndex = 12
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(130, 43)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(87, 13)
    Me.Label11.TabIndex = 11
    Me.Label11.Text = "Letra de facturas"
    '
    'tabEncabezadosYLeyendas
    '
    Me.tabEncabezadosYLeyendas.Controls.Add(Me.dtEncabezadosYLeyendas)
    Me.tabEncabezadosYLeyendas.Location = New System.Drawing.Point(1, 24)
    Me.tabEncabezadosYLeyendas.Name = "tabEncabezadosYLeyendas"
    Me.tabEncabezadosYLeyendas.Size = New System.Drawing.Size(446, 409)
    Me.tabEncabezadosYLeyendas.TabIndex = 2
    Me.tabEncabezadosYLeyendas.Text = "Encabezados y leyendas"
    '
    'dtEncabezadosYLeyendas
    '
    Me.dtEncabezadosYLeyendas.Controls.Add(Me.tabCTickets)
    Me.dtEncabezadosYLeyendas.Controls.Add(Me.tabCNotasDeCredito)
    Me.dtEncabezadosYLeyendas.Controls.Add(Me.tabCValesDeCaja)
    Me.dtEncabezadosYLeyendas.Controls.Add(Me.TabCCotizaciones)
    Me.dtEncabezadosYLeyendas.Location = New System.Drawing.Point(6, 9)
    Me.dtEncabezadosYLeyendas.Name = "dtEncabezadosYLeyendas"
    Me.dtEncabezadosYLeyendas.Size = New System.Drawing.Size(437, 397)
    Me.dtEncabezadosYLeyendas.TabIndex = 0
    Me.dtEncabezadosYLeyendas.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
    Me.dtEncabezadosYLeyendas.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
    '
    'tabCTickets
    '
    Me.tabCTickets.Controls.Add(Me.GroupBox5)
    Me.tabCTickets.Controls.Add(Me.GroupBox4)
    Me.tabCTickets.Location = New System.Drawing.Point(1, 24)
    Me.tabCTickets.Name = "tabCTickets"
    Me.tabCTickets.Size = New System.Drawing.Size(435, 372)
    Me.tabCTickets.TabIndex = 0
    Me.tabCTickets.Text = "Tickets"
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.fgLeyendaT)
    Me.GroupBox5.Controls.Add(Me.cboLeyendaT)
    Me.GroupBox5.Location = New System.Drawing.Point(8, 186)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(419, 181)
    Me.GroupBox5.TabIndex = 3
    Me.GroupBox5.TabStop = False
    Me.GroupBox5.Text = "LEYENDA"
    '
    'fgLeyendaT
    '
    Me.fgLeyendaT.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgLeyendaT.AllowEditing = False
    Me.fgLeyendaT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgLeyendaT.ColumnInfo = resources.GetString("fgLeyendaT.ColumnInfo")
    Me.fgLeyendaT.Location = New System.Drawing.Point(6, 46)
    Me.fgLeyendaT.Name = "fgLeyendaT"
    Me.fgLeyendaT.Rows.Count = 1
    Me.fgLeyendaT.Rows.DefaultSize = 19
    Me.fgLeyendaT.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgLeyendaT.Size = New System.Drawing.Size(407, 126)
    Me.fgLeyendaT.TabIndex = 24
    Me.fgLeyendaT.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'cboLeyendaT
    '
    Me.cboLeyendaT.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.cboLeyendaT.AllowColMove = False
    Me.cboLeyendaT.AllowSort = False
    Me.cboLeyendaT.AlternatingRows = True
    Me.cboLeyendaT.AutoCompletion = True
    Me.cboLeyendaT.AutoDropDown = True
    Me.cboLeyendaT.Caption = ""
    Me.cboLeyendaT.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboLeyendaT.ColumnHeaders = False
    Me.cboLeyendaT.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.cboLeyendaT.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.cboLeyendaT.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.cboLeyendaT.EditorBackColor = System.Drawing.SystemColors.Window
    Me.cboLeyendaT.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboLeyendaT.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.cboLeyendaT.Images.Add(CType(resources.GetObject("cboLeyendaT.Images"), System.Drawing.Image))
    Me.cboLeyendaT.Location = New System.Drawing.Point(6, 19)
    Me.cboLeyendaT.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.cboLeyendaT.MatchEntryTimeout = CType(2000, Long)
    Me.cboLeyendaT.MaxDropDownItems = CType(5, Short)
    Me.cboLeyendaT.MaxLength = 32767
    Me.cboLeyendaT.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.cboLeyendaT.Name = "cboLeyendaT"
    Me.cboLeyendaT.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.cboLeyendaT.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.cboLeyendaT.Size = New System.Drawing.Size(405, 21)
    Me.cboLeyendaT.TabIndex = 23
    Me.cboLeyendaT.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.cboLeyendaT.PropBag = resources.GetString("cboLeyendaT.PropBag")
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.fgMembreteT)
    Me.GroupBox4.Controls.Add(Me.cboMembreteT)
    Me.GroupBox4.Location = New System.Drawing.Point(8, 6)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(419, 178)
    Me.GroupBox4.TabIndex = 2
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "MEMBRETE"
    '
    'fgMembreteT
    '
    Me.fgMembreteT.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgMembreteT.AllowEditing = False
    Me.fgMembreteT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgMembreteT.ColumnInfo = resources.GetString("fgMembreteT.ColumnInfo")
    Me.fgMembreteT.Location = New System.Drawing.Point(6, 46)
    Me.fgMembreteT.Name = "fgMembreteT"
    Me.fgMembreteT.Rows.Count = 1
    Me.fgMembreteT.Rows.DefaultSize = 19
    Me.fgMembreteT.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgMembreteT.Size = New System.Drawing.Size(405, 126)
    Me.fgMembreteT.TabIndex = 23
    Me.fgMembreteT.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'cboMembreteT
    '
    Me.cboMembreteT.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.cboMembreteT.AllowColMove = False
    Me.cboMembreteT.AllowSort = False
    Me.cboMembreteT.AlternatingRows = True
    Me.cboMembreteT.AutoCompletion = True
    Me.cboMembreteT.AutoDropDown = True
    Me.cboMembreteT.AutoSelect = True
    Me.cboMembreteT.Caption = ""
    Me.cboMembreteT.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboMembreteT.ColumnHeaders = False
    Me.cboMembreteT.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.cboMembreteT.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.cboMembreteT.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.cboMembreteT.EditorBackColor = System.Drawing.SystemColors.Window
    Me.cboMembreteT.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboMembreteT.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.cboMembreteT.Images.Add(CType(resources.GetObject("cboMembreteT.Images"), System.Drawing.Image))
    Me.cboMembreteT.Location = New System.Drawing.Point(6, 19)
    Me.cboMembreteT.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.cboMembreteT.MatchEntryTimeout = CType(2000, Long)
    Me.cboMembreteT.MaxDropDownItems = CType(5, Short)
    Me.cboMembreteT.MaxLength = 32767
    Me.cboMembreteT.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.cboMembreteT.Name = "cboMembreteT"
    Me.cboMembreteT.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.cboMembreteT.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.cboMembreteT.Size = New System.Drawing.Size(405, 21)
    Me.cboMembreteT.TabIndex = 22
    Me.cboMembreteT.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.cboMembreteT.PropBag = resources.GetString("cboMembreteT.PropBag")
    '
    'tabCNotasDeCredito
    '
    Me.tabCNotasDeCredito.Controls.Add(Me.GroupBox6)
    Me.tabCNotasDeCredito.Controls.Add(Me.GroupBox7)
    Me.tabCNotasDeCredito.Location = New System.Drawing.Point(1, 24)
    Me.tabCNotasDeCredito.Name = "tabCNotasDeCredito"
    Me.tabCNotasDeCredito.Size = New System.Drawing.Size(435, 372)
    Me.tabCNotasDeCredito.TabIndex = 1
    Me.tabCNotasDeCredito.Text = "Notas de credito"
    '
    'GroupBox6
    '
    Me.GroupBox6.Controls.Add(Me.fgLeyendaNDC)
    Me.GroupBox6.Controls.Add(Me.cboLeyendaNDC)
    Me.GroupBox6.Location = New System.Drawing.Point(8, 186)
    Me.GroupBox6.Name = "GroupBox6"
    Me.GroupBox6.Size = New System.Drawing.Size(419, 181)
    Me.GroupBox6.TabIndex = 5
    Me.GroupBox6.TabStop = False
    Me.GroupBox6.Text = "LEYENDA"
    '
    'fgLeyendaNDC
    '
    Me.fgLeyendaNDC.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgLeyendaNDC.AllowEditing = False
    Me.fgLeyendaNDC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgLeyendaNDC.ColumnInfo = resources.GetString("fgLeyendaNDC.ColumnInfo")
    Me.fgLeyendaNDC.Location = New System.Drawing.Point(6, 46)
    Me.fgLeyendaNDC.Name = "fgLeyendaNDC"
    Me.fgLeyendaNDC.Rows.Count = 1
    Me.fgLeyendaNDC.Rows.DefaultSize = 19
    Me.fgLeyendaNDC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgLeyendaNDC.Size = New System.Drawing.Size(407, 126)
    Me.fgLeyendaNDC.TabIndex = 24
    Me.fgLeyendaNDC.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'cboLeyendaNDC
    '
    Me.cboLeyendaNDC.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.cboLeyendaNDC.AllowColMove = False
    Me.cboLeyendaNDC.AllowSort = False
    Me.cboLeyendaNDC.AlternatingRows = True
    Me.cboLeyendaNDC.AutoCompletion = True
    Me.cboLeyendaNDC.AutoDropDown = True
    Me.cboLeyendaNDC.Caption = ""
    Me.cboLeyendaNDC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboLeyendaNDC.ColumnHeaders = False
    Me.cboLeyendaNDC.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.cboLeyendaNDC.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.cboLeyendaNDC.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.cboLeyendaNDC.EditorBackColor = System.Drawing.SystemColors.Window
    Me.cboLeyendaNDC.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboLeyendaNDC.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.cboLeyendaNDC.Images.Add(CType(resources.GetObject("cboLeyendaNDC.Images"), System.Drawing.Image))
    Me.cboLeyendaNDC.Location = New System.Drawing.Point(6, 19)
    Me.cboLeyendaNDC.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.cboLeyendaNDC.MatchEntryTimeout = CType(2000, Long)
    Me.cboLeyendaNDC.MaxDropDownItems = CType(5, Short)
    Me.cboLeyendaNDC.MaxLength = 32767
    Me.cboLeyendaNDC.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.cboLeyendaNDC.Name = "cboLeyendaNDC"
    Me.cboLeyendaNDC.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.cboLeyendaNDC.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.cboLeyendaNDC.Size = New System.Drawing.Size(405, 21)
    Me.cboLeyendaNDC.TabIndex = 23
    Me.cboLeyendaNDC.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.cboLeyendaNDC.PropBag = resources.GetString("cboLeyendaNDC.PropBag")
    '
    'GroupBox7
    '
    Me.GroupBox7.Controls.Add(Me.fgMembreteNDC)
    Me.GroupBox7.Controls.Add(Me.cboMembreteNDC)
    Me.GroupBox7.Location = New System.Drawing.Point(8, 6)
    Me.GroupBox7.Name = "GroupBox7"
    Me.GroupBox7.Size = New System.Drawing.Size(419, 178)
    Me.GroupBox7.TabIndex = 4
    Me.GroupBox7.TabStop = False
    Me.GroupBox7.Text = "MEMBRETE"
    '
    'fgMembreteNDC
    '
    Me.fgMembreteNDC.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgMembreteNDC.AllowEditing = False
    Me.fgMembreteNDC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgMembreteNDC.ColumnInfo = resources.GetString("fgMembreteNDC.ColumnInfo")
    Me.fgMembreteNDC.Location = New System.Drawing.Point(6, 46)
    Me.fgMembreteNDC.Name = "fgMembreteNDC"
    Me.fgMembreteNDC.Rows.Count = 1
    Me.fgMembreteNDC.Rows.DefaultSize = 19
    Me.fgMembreteNDC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgMembreteNDC.Size = New System.Drawing.Size(405, 126)
    Me.fgMembreteNDC.TabIndex = 23
    Me.fgMembreteNDC.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'cboMembreteNDC
    '
    Me.cboMembreteNDC.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.cboMembreteNDC.AllowColMove = False
    Me.cboMembreteNDC.AllowSort = False
    Me.cboMembreteNDC.AlternatingRows = True
    Me.cboMembreteNDC.AutoCompletion = True
    Me.cboMembreteNDC.AutoDropDown = True
    Me.cboMembreteNDC.AutoSelect = True
    Me.cboMembreteNDC.Caption = ""
    Me.cboMembreteNDC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboMembreteNDC.ColumnHeaders = False
    Me.cboMembreteNDC.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.cboMembreteNDC.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.cboMembreteNDC.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.cboMembreteNDC.EditorBackColor = System.Drawing.SystemColors.Window
    Me.cboMembreteNDC.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboMembreteNDC.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.cboMembreteNDC.Images.Add(CType(resources.GetObject("cboMembreteNDC.Images"), System.Drawing.Image))
    Me.cboMembreteNDC.Location = New System.Drawing.Point(6, 19)
    Me.cboMembreteNDC.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.cboMembreteNDC.MatchEntryTimeout = CType(2000, Long)
    Me.cboMembreteNDC.MaxDropDownItems = CType(5, Short)
    Me.cboMembreteNDC.MaxLength = 32767
    Me.cboMembreteNDC.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.cboMembreteNDC.Name = "cboMembreteNDC"
    Me.cboMembreteNDC.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.cboMembreteNDC.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.cboMembreteNDC.Size = New System.Drawing.Size(405, 21)
    Me.cboMembreteNDC.TabIndex = 22
    Me.cboMembreteNDC.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.cboMembreteNDC.PropBag = resources.GetString("cboMembreteNDC.PropBag")
    '
    'tabCValesDeCaja
    '
    Me.tabCValesDeCaja.Controls.Add(Me.GroupBox8)
    Me.tabCValesDeCaja.Controls.Add(Me.GroupBox9)
    Me.tabCValesDeCaja.Location = New System.Drawing.Point(1, 24)
    Me.tabCValesDeCaja.Name = "tabCValesDeCaja"
    Me.tabCValesDeCaja.Size = New System.Drawing.Size(435, 372)
    Me.tabCValesDeCaja.TabIndex = 2
    Me.tabCValesDeCaja.Text = "Vales de caja"
    '
    'GroupBox8
    '
    Me.GroupBox8.Controls.Add(Me.fgLeyendaVDC)
    Me.GroupBox8.Controls.Add(Me.cboLeyendaVDC)
    Me.GroupBox8.Location = New System.Drawing.Point(8, 186)
    Me.GroupBox8.Name = "GroupBox8"
    Me.GroupBox8.Size = New System.Drawing.Size(419, 181)
    Me.GroupBox8.TabIndex = 5
    Me.GroupBox8.TabStop = False
    Me.GroupBox8.Text = "LEYENDA"
    '
    'fgLeyendaVDC
    '
    Me.fgLeyendaVDC.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgLeyendaVDC.AllowEditing = False
    Me.fgLeyendaVDC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgLeyendaVDC.ColumnInfo = resources.GetString("fgLeyendaVDC.ColumnInfo")
    Me.fgLeyendaVDC.Location = New System.Drawing.Point(6, 46)
    Me.fgLeyendaVDC.Name = "fgLeyendaVDC"
    Me.fgLeyendaVDC.Rows.Count = 1
    Me.fgLeyendaVDC.Rows.DefaultSize = 19
    Me.fgLeyendaVDC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgLeyendaVDC.Size = New System.Drawing.Size(407, 126)
    Me.fgLeyendaVDC.TabIndex = 24
    Me.fgLeyendaVDC.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'cboLeyendaVDC
    '
    Me.cboLeyendaVDC.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.cboLeyendaVDC.AllowColMove = False
    Me.cboLeyendaVDC.AllowSort = False
    Me.cboLeyendaVDC.AlternatingRows = True
    Me.cboLeyendaVDC.AutoCompletion = True
    Me.cboLeyendaVDC.AutoDropDown = True
    Me.cboLeyendaVDC.Caption = ""
    Me.cboLeyendaVDC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboLeyendaVDC.ColumnHeaders = False
    Me.cboLeyendaVDC.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.cboLeyendaVDC.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.cboLeyendaVDC.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.cboLeyendaVDC.EditorBackColor = System.Drawing.SystemColors.Window
    Me.cboLeyendaVDC.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboLeyendaVDC.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.cboLeyendaVDC.Images.Add(CType(resources.GetObject("cboLeyendaVDC.Images"), System.Drawing.Image))
    Me.cboLeyendaVDC.Location = New System.Drawing.Point(6, 19)
    Me.cboLeyendaVDC.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.cboLeyendaVDC.MatchEntryTimeout = CType(2000, Long)
    Me.cboLeyendaVDC.MaxDropDownItems = CType(5, Short)
    Me.cboLeyendaVDC.MaxLength = 32767
    Me.cboLeyendaVDC.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.cboLeyendaVDC.Name = "cboLeyendaVDC"
    Me.cboLeyendaVDC.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.cboLeyendaVDC.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.cboLeyendaVDC.Size = New System.Drawing.Size(405, 21)
    Me.cboLeyendaVDC.TabIndex = 23
    Me.cboLeyendaVDC.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.cboLeyendaVDC.PropBag = resources.GetString("cboLeyendaVDC.PropBag")
    '
    'GroupBox9
    '
    Me.GroupBox9.Controls.Add(Me.fgMembreteVDC)
    Me.GroupBox9.Controls.Add(Me.cboMembreteVDC)
    Me.GroupBox9.Location = New System.Drawing.Point(8, 6)
    Me.GroupBox9.Name = "GroupBox9"
    Me.GroupBox9.Size = New System.Drawing.Size(419, 178)
    Me.GroupBox9.TabIndex = 4
    Me.GroupBox9.TabStop = False
    Me.GroupBox9.Text = "MEMBRETE"
    '
    'fgMembreteVDC
    '
    Me.fgMembreteVDC.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgMembreteVDC.AllowEditing = False
    Me.fgMembreteVDC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgMembreteVDC.ColumnInfo = resources.GetString("fgMembreteVDC.ColumnInfo")
    Me.fgMembreteVDC.Location = New System.Drawing.Point(6, 46)
    Me.fgMembreteVDC.Name = "fgMembreteVDC"
    Me.fgMembreteVDC.Rows.Count = 1
    Me.fgMembreteVDC.Rows.DefaultSize = 19
    Me.fgMembreteVDC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgMembreteVDC.Size = New System.Drawing.Size(405, 126)
    Me.fgMembreteVDC.TabIndex = 23
    Me.fgMembreteVDC.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'cboMembreteVDC
    '
    Me.cboMembreteVDC.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.cboMembreteVDC.AllowColMove = False
    Me.cboMembreteVDC.AllowSort = False
    Me.cboMembreteVDC.AlternatingRows = True
    Me.cboMembreteVDC.AutoCompletion = True
    Me.cboMembreteVDC.AutoDropDown = True
    Me.cboMembreteVDC.AutoSelect = True
    Me.cboMembreteVDC.Caption = ""
    Me.cboMembreteVDC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.cboMembreteVDC.ColumnHeaders = False
    Me.cboMembreteVDC.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.cboMembreteVDC.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.cboMembreteVDC.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.cboMembreteVDC.EditorBackColor = System.Drawing.SystemColors.Window
    Me.cboMembreteVDC.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboMembreteVDC.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.cboMembreteVDC.Images.Add(CType(resources.GetObject("cboMembreteVDC.Images"), System.Drawing.Image))
    Me.cboMembreteVDC.Location = New System.Drawing.Point(6, 19)
    Me.cboMembreteVDC.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.cboMembreteVDC.MatchEntryTimeout = CType(2000, Long)
    Me.cboMembreteVDC.MaxDropDownItems = CType(5, Short)
    Me.cboMembreteVDC.MaxLength = 32767
    Me.cboMembreteVDC.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.cboMembreteVDC.Name = "cboMembreteVDC"
    Me.cboMembreteVDC.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.cboMembreteVDC.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.cboMembreteVDC.Size = New System.Drawing.Size(405, 21)
    Me.cboMembreteVDC.TabIndex = 22
    Me.cboMembreteVDC.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.cboMembreteVDC.PropBag = resources.GetString("cboMembreteVDC.PropBag")
    '
    'TabCCotizaciones
    '
    Me.TabCCotizaciones.Controls.Add(Me.GroupBox2)
    Me.TabCCotizaciones.Controls.Add(Me.GroupBox11)
    Me.TabCCotizaciones.Location = New System.Drawing.Point(1, 24)
    Me.TabCCotizaciones.Name = "TabCCotizaciones"
    Me.TabCCotizaciones.Size = New System.Drawing.Size(435, 372)
    Me.TabCCotizaciones.TabIndex = 3
    Me.TabCCotizaciones.Text = "Cotizaciones"
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.fgLeyendaCot)
    Me.GroupBox2.Controls.Add(Me.CboLeyendaCot)
    Me.GroupBox2.Location = New System.Drawing.Point(8, 186)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(419, 181)
    Me.GroupBox2.TabIndex = 7
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "LEYENDA"
    '
    'fgLeyendaCot
    '
    Me.fgLeyendaCot.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgLeyendaCot.AllowEditing = False
    Me.fgLeyendaCot.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgLeyendaCot.ColumnInfo = resources.GetString("fgLeyendaCot.ColumnInfo")
    Me.fgLeyendaCot.Location = New System.Drawing.Point(6, 46)
    Me.fgLeyendaCot.Name = "fgLeyendaCot"
    Me.fgLeyendaCot.Rows.Count = 1
    Me.fgLeyendaCot.Rows.DefaultSize = 19
    Me.fgLeyendaCot.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgLeyendaCot.Size = New System.Drawing.Size(407, 126)
    Me.fgLeyendaCot.TabIndex = 1
    Me.fgLeyendaCot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'CboLeyendaCot
    '
    Me.CboLeyendaCot.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.CboLeyendaCot.AllowColMove = False
    Me.CboLeyendaCot.AllowSort = False
    Me.CboLeyendaCot.AlternatingRows = True
    Me.CboLeyendaCot.AutoCompletion = True
    Me.CboLeyendaCot.AutoDropDown = True
    Me.CboLeyendaCot.Caption = ""
    Me.CboLeyendaCot.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.CboLeyendaCot.ColumnHeaders = False
    Me.CboLeyendaCot.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.CboLeyendaCot.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.CboLeyendaCot.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.CboLeyendaCot.EditorBackColor = System.Drawing.SystemColors.Window
    Me.CboLeyendaCot.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CboLeyendaCot.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.CboLeyendaCot.Images.Add(CType(resources.GetObject("CboLeyendaCot.Images"), System.Drawing.Image))
    Me.CboLeyendaCot.Location = New System.Drawing.Point(6, 19)
    Me.CboLeyendaCot.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.CboLeyendaCot.MatchEntryTimeout = CType(2000, Long)
    Me.CboLeyendaCot.MaxDropDownItems = CType(5, Short)
    Me.CboLeyendaCot.MaxLength = 32767
    Me.CboLeyendaCot.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.CboLeyendaCot.Name = "CboLeyendaCot"
    Me.CboLeyendaCot.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.CboLeyendaCot.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.CboLeyendaCot.Size = New System.Drawing.Size(405, 21)
    Me.CboLeyendaCot.TabIndex = 0
    Me.CboLeyendaCot.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.CboLeyendaCot.PropBag = resources.GetString("CboLeyendaCot.PropBag")
    '
    'GroupBox11
    '
    Me.GroupBox11.Controls.Add(Me.fgMembreteCot)
    Me.GroupBox11.Controls.Add(Me.CboMembreteCot)
    Me.GroupBox11.Location = New System.Drawing.Point(8, 6)
    Me.GroupBox11.Name = "GroupBox11"
    Me.GroupBox11.Size = New System.Drawing.Size(419, 178)
    Me.GroupBox11.TabIndex = 6
    Me.GroupBox11.TabStop = False
    Me.GroupBox11.Text = "MEMBRETE"
    '
    'fgMembreteCot
    '
    Me.fgMembreteCot.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
    Me.fgMembreteCot.AllowEditing = False
    Me.fgMembreteCot.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.fgMembreteCot.ColumnInfo = resources.GetString("fgMembreteCot.ColumnInfo")
    Me.fgMembreteCot.Location = New System.Drawing.Point(6, 46)
    Me.fgMembreteCot.Name = "fgMembreteCot"
    Me.fgMembreteCot.Rows.Count = 1
    Me.fgMembreteCot.Rows.DefaultSize = 19
    Me.fgMembreteCot.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.fgMembreteCot.Size = New System.Drawing.Size(405, 126)
    Me.fgMembreteCot.TabIndex = 1
    Me.fgMembreteCot.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
    '
    'CboMembreteCot
    '
    Me.CboMembreteCot.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
    Me.CboMembreteCot.AllowColMove = False
    Me.CboMembreteCot.AllowSort = False
    Me.CboMembreteCot.AlternatingRows = True
    Me.CboMembreteCot.AutoCompletion = True
    Me.CboMembreteCot.AutoDropDown = True
    Me.CboMembreteCot.AutoSelect = True
    Me.CboMembreteCot.Caption = ""
    Me.CboMembreteCot.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.CboMembreteCot.ColumnHeaders = False
    Me.CboMembreteCot.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
    Me.CboMembreteCot.DataMode = C1.Win.C1List.DataModeEnum.AddItem
    Me.CboMembreteCot.DeadAreaBackColor = System.Drawing.Color.Empty
    Me.CboMembreteCot.EditorBackColor = System.Drawing.SystemColors.Window
    Me.CboMembreteCot.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CboMembreteCot.EditorForeColor = System.Drawing.SystemColors.WindowText
    Me.CboMembreteCot.Images.Add(CType(resources.GetObject("CboMembreteCot.Images"), System.Drawing.Image))
    Me.CboMembreteCot.Location = New System.Drawing.Point(6, 19)
    Me.CboMembreteCot.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
    Me.CboMembreteCot.MatchEntryTimeout = CType(2000, Long)
    Me.CboMembreteCot.MaxDropDownItems = CType(5, Short)
    Me.CboMembreteCot.MaxLength = 32767
    Me.CboMembreteCot.MouseCursor = System.Windows.Forms.Cursors.Default
    Me.CboMembreteCot.Name = "CboMembreteCot"
    Me.CboMembreteCot.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
    Me.CboMembreteCot.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.CboMembreteCot.Size = New System.Drawing.Size(405, 21)
    Me.CboMembreteCot.TabIndex = 0
    Me.CboMembreteCot.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
    Me.CboMembreteCot.PropBag = resources.GetString("CboMembreteCot.PropBag")
    '
    'tabImpresoras
    '
    Me.tabImpresoras.Controls.Add(Me.GroupBox10)
    Me.tabImpresoras.Location = New System.Drawing.Point(1, 24)
    Me.tabImpresoras.Name = "tabImpresoras"
    Me.tabImpresoras.Size = New System.Drawing.Size(446, 409)
    Me.tabImpresoras.TabIndex = 3
    Me.tabImpresoras.Text = "Impresoras"
    '
    'GroupBox10
    '
    Me.GroupBox10.Controls.Add(Me.dgvImpresoras)
    Me.GroupBox10.Location = New System.Drawing.Point(3, 3)
    Me.GroupBox10.Name = "GroupBox10"
    Me.GroupBox10.Size = New System.Drawing.Size(440, 403)
    Me.GroupBox10.TabIndex = 10
    Me.GroupBox10.TabStop = False
    Me.GroupBox10.Text = "ASIGNAR IMPRESORAS"
    '
    'dgvImpresoras
    '
    Me.dgvImpresoras.AllowUserToAddRows = False
    Me.dgvImpresoras.AllowUserToDeleteRows = False
    Me.dgvImpresoras.AllowUserToResizeRows = False
    DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.dgvImpresoras.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
    Me.dgvImpresoras.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvImpresoras.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.dgvImpresoras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvImpresoras.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BuscarImpresora, Me.NombreImpresora})
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.dgvImpresoras.DefaultCellStyle = DataGridViewCellStyle3
    Me.dgvImpresoras.Location = New System.Drawing.Point(7, 19)
    Me.dgvImpresoras.Name = "dgvImpresoras"
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvImpresoras.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
    Me.dgvImpresoras.Size = New System.Drawing.Size(427, 378)
    Me.dgvImpresoras.TabIndex = 25
    '
    'BuscarImpresora
    '
    Me.BuscarImpresora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
    Me.BuscarImpresora.HeaderText = "Buscar impresora"
    Me.BuscarImpresora.Name = "BuscarImpresora"
    Me.BuscarImpresora.Width = 85
    '
    'NombreImpresora
    '
    Me.NombreImpresora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
    Me.NombreImpresora.HeaderText = "Nombre de la impresora"
    Me.NombreImpresora.Name = "NombreImpresora"
    Me.NombreImpresora.Width = 90
    '
    'btnBorrar
    '
    Me.btnBorrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnBorrar.BackColor = System.Drawing.SystemColors.Control
    Me.btnBorrar.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnBorrar.Location = New System.Drawing.Point(336, 502)
    Me.btnBorrar.Name = "btnBorrar"
    Me.btnBorrar.Size = New System.Drawing.Size(62, 62)
    Me.btnBorrar.TabIndex = 29
    Me.btnBorrar.Text = "Borrar"
    Me.btnBorrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnBorrar.UseVisualStyleBackColor = True
    '
    'btnModificar
    '
    Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
    Me.btnModificar.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnModificar.Location = New System.Drawing.Point(275, 502)
    Me.btnModificar.Name = "btnModificar"
    Me.btnModificar.Size = New System.Drawing.Size(62, 62)
    Me.btnModificar.TabIndex = 28
    Me.btnModificar.Text = "Modificar"
    Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnModificar.UseVisualStyleBackColor = True
    '
    'btnNuevo
    '
    Me.btnNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnNuevo.BackColor = System.Drawing.SystemColors.Control
    Me.btnNuevo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnNuevo.Location = New System.Drawing.Point(275, 502)
    Me.btnNuevo.Name = "btnNuevo"
    Me.btnNuevo.Size = New System.Drawing.Size(62, 62)
    Me.btnNuevo.TabIndex = 30
    Me.btnNuevo.Text = "Nuevo"
    Me.btnNuevo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnNuevo.UseVisualStyleBackColor = True
    '
    'btnAceptar
    '
    Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
    Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnAceptar.Location = New System.Drawing.Point(336, 502)
    Me.btnAceptar.Name = "btnAceptar"
    Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
    Me.btnAceptar.TabIndex = 31
    Me.btnAceptar.Text = "Aceptar"
    Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnAceptar.UseVisualStyleBackColor = True
    '
    'btnCancelar
    '
    Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancelar.BackColor = System.Drawing.SystemColors.Control
    Me.btnCancelar.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnCancelar.Location = New System.Drawing.Point(397, 502)
    Me.btnCancelar.Name = "btnCancelar"
    Me.btnCancelar.Size = New System.Drawing.Size(62, 62)
    Me.btnCancelar.TabIndex = 32
    Me.btnCancelar.Text = "Cancelar"
    Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnCancelar.UseVisualStyleBackColor = True
    '
    'pdImpresoras
    '
    Me.pdImpresoras.UseEXDialog = True
    '
    'ucCajas
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.btnBorrar)
    Me.Controls.Add(Me.btnModificar)
    Me.Controls.Add(Me.btnNuevo)
    Me.Controls.Add(Me.btnAceptar)
    Me.Controls.Add(Me.btnCancelar)
    Me.Controls.Add(Me.TabConfiguraciones)
    Me.Controls.Add(Me.cboAlmacenes)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.btnBuscar)
    Me.Controls.Add(Me.txtNumero)
    Me.Controls.Add(Me.Label1)
    Me.Name = "ucCajas"
    Me.Size = New System.Drawing.Size(462, 571)
    CType(Me.cboAlmacenes, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TabConfiguraciones, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabConfiguraciones.ResumeLayout(False)
    Me.tabGeneral.ResumeLayout(False)
    Me.tabGeneral.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.tabConsecutivos.ResumeLayout(False)
    Me.GroupBox12.ResumeLayout(False)
    Me.GroupBox12.PerformLayout()
    Me.tabEncabezadosYLeyendas.ResumeLayout(False)
    CType(Me.dtEncabezadosYLeyendas, System.ComponentModel.ISupportInitialize).EndInit()
    Me.dtEncabezadosYLeyendas.ResumeLayout(False)
    Me.tabCTickets.ResumeLayout(False)
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    CType(Me.fgLeyendaT, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboLeyendaT, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    CType(Me.fgMembreteT, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboMembreteT, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabCNotasDeCredito.ResumeLayout(False)
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    CType(Me.fgLeyendaNDC, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboLeyendaNDC, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox7.ResumeLayout(False)
    Me.GroupBox7.PerformLayout()
    CType(Me.fgMembreteNDC, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboMembreteNDC, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabCValesDeCaja.ResumeLayout(False)
    Me.GroupBox8.ResumeLayout(False)
    Me.GroupBox8.PerformLayout()
    CType(Me.fgLeyendaVDC, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboLeyendaVDC, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox9.ResumeLayout(False)
    Me.GroupBox9.PerformLayout()
    CType(Me.fgMembreteVDC, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboMembreteVDC, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabCCotizaciones.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    CType(Me.fgLeyendaCot, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.CboLeyendaCot, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox11.ResumeLayout(False)
    Me.GroupBox11.PerformLayout()
    CType(Me.fgMembreteCot, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.CboMembreteCot, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabImpresoras.ResumeLayout(False)
    Me.GroupBox10.ResumeLayout(False)
    CType(Me.dgvImpresoras, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
