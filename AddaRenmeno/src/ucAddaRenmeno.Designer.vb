<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAddaRenmeno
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
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbTotal = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tbTransferencias = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tbRetenciones = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tbSubTotal = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpMoneda = New System.Windows.Forms.TabPage()
        Me.tbTipoDeCambio = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbTipoDeMoneda = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpProveedor = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tbReferencia2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbReferencia1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblAccionReferencia = New System.Windows.Forms.Label()
        Me.tbOrdenDeCompra = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblAccionOrdenDeCompra = New System.Windows.Forms.Label()
        Me.cbTiposDeProveedor = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbCodigo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tpEntrega = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbLocalidades = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tbSociedadSAP = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbCorreo2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbEnlaceCXP2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbCorreo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbEnlaceCXP = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbDireccion = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbPlantas = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbCentrosDeDistribucion = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tpDetalles = New System.Windows.Forms.TabPage()
        Me.dgvDetalles = New System.Windows.Forms.DataGridView()
        Me.GDNumero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDUnidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDCantidad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDPrecioSinIVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDPrecioConIVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDImporteSinIVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GDImporteConIVA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.tbTipoDeDocumento = New System.Windows.Forms.TextBox()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tbFolio = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tbSerie = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpMoneda.SuspendLayout()
        Me.tpProveedor.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpEntrega.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tpDetalles.SuspendLayout()
        CType(Me.dgvDetalles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbTotal)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.tbTransferencias)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.tbRetenciones)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.tbSubTotal)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 292)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(429, 69)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Totales"
        '
        'tbTotal
        '
        Me.tbTotal.Enabled = False
        Me.tbTotal.Location = New System.Drawing.Point(301, 19)
        Me.tbTotal.Name = "tbTotal"
        Me.tbTotal.ReadOnly = True
        Me.tbTotal.Size = New System.Drawing.Size(121, 20)
        Me.tbTotal.TabIndex = 3
        Me.tbTotal.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(221, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Total"
        '
        'tbTransferencias
        '
        Me.tbTransferencias.Enabled = False
        Me.tbTransferencias.Location = New System.Drawing.Point(301, 42)
        Me.tbTransferencias.Name = "tbTransferencias"
        Me.tbTransferencias.ReadOnly = True
        Me.tbTransferencias.Size = New System.Drawing.Size(121, 20)
        Me.tbTransferencias.TabIndex = 7
        Me.tbTransferencias.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(221, 45)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Transferencias"
        '
        'tbRetenciones
        '
        Me.tbRetenciones.Enabled = False
        Me.tbRetenciones.Location = New System.Drawing.Point(88, 42)
        Me.tbRetenciones.Name = "tbRetenciones"
        Me.tbRetenciones.ReadOnly = True
        Me.tbRetenciones.Size = New System.Drawing.Size(121, 20)
        Me.tbRetenciones.TabIndex = 5
        Me.tbRetenciones.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 45)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Retenciones"
        '
        'tbSubTotal
        '
        Me.tbSubTotal.Enabled = False
        Me.tbSubTotal.Location = New System.Drawing.Point(88, 19)
        Me.tbSubTotal.Name = "tbSubTotal"
        Me.tbSubTotal.ReadOnly = True
        Me.tbSubTotal.Size = New System.Drawing.Size(121, 20)
        Me.tbSubTotal.TabIndex = 1
        Me.tbSubTotal.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Subtotal"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(524, 307)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(167, 23)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(524, 331)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(167, 23)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpMoneda)
        Me.TabControl1.Controls.Add(Me.tpProveedor)
        Me.TabControl1.Controls.Add(Me.tpEntrega)
        Me.TabControl1.Controls.Add(Me.tpDetalles)
        Me.TabControl1.Location = New System.Drawing.Point(3, 65)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(702, 221)
        Me.TabControl1.TabIndex = 1
        '
        'tpMoneda
        '
        Me.tpMoneda.Controls.Add(Me.tbTipoDeCambio)
        Me.tpMoneda.Controls.Add(Me.Label2)
        Me.tpMoneda.Controls.Add(Me.cbTipoDeMoneda)
        Me.tpMoneda.Controls.Add(Me.Label1)
        Me.tpMoneda.Location = New System.Drawing.Point(4, 22)
        Me.tpMoneda.Name = "tpMoneda"
        Me.tpMoneda.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMoneda.Size = New System.Drawing.Size(694, 195)
        Me.tpMoneda.TabIndex = 3
        Me.tpMoneda.Text = "Tipo de Moneda"
        Me.tpMoneda.UseVisualStyleBackColor = True
        '
        'tbTipoDeCambio
        '
        Me.tbTipoDeCambio.Location = New System.Drawing.Point(308, 6)
        Me.tbTipoDeCambio.MaxLength = 15
        Me.tbTipoDeCambio.Name = "tbTipoDeCambio"
        Me.tbTipoDeCambio.Size = New System.Drawing.Size(73, 20)
        Me.tbTipoDeCambio.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(222, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tipo de cambio"
        '
        'cbTipoDeMoneda
        '
        Me.cbTipoDeMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoDeMoneda.FormattingEnabled = True
        Me.cbTipoDeMoneda.Location = New System.Drawing.Point(95, 6)
        Me.cbTipoDeMoneda.Name = "cbTipoDeMoneda"
        Me.cbTipoDeMoneda.Size = New System.Drawing.Size(121, 21)
        Me.cbTipoDeMoneda.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tipo de moneda"
        '
        'tpProveedor
        '
        Me.tpProveedor.Controls.Add(Me.GroupBox2)
        Me.tpProveedor.Location = New System.Drawing.Point(4, 22)
        Me.tpProveedor.Name = "tpProveedor"
        Me.tpProveedor.Padding = New System.Windows.Forms.Padding(3)
        Me.tpProveedor.Size = New System.Drawing.Size(694, 195)
        Me.tpProveedor.TabIndex = 0
        Me.tpProveedor.Text = "Proveedor"
        Me.tpProveedor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.tbReferencia2)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.tbReferencia1)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.lblAccionReferencia)
        Me.GroupBox2.Controls.Add(Me.tbOrdenDeCompra)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.lblAccionOrdenDeCompra)
        Me.GroupBox2.Controls.Add(Me.cbTiposDeProveedor)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.tbCodigo)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(686, 189)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(336, 123)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(95, 13)
        Me.Label27.TabIndex = 13
        Me.Label27.Text = "Acción Referencia"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 123)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(126, 13)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "Acción Orden de Compra"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(460, 63)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(55, 13)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "(Opcional)"
        '
        'tbReferencia2
        '
        Me.tbReferencia2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbReferencia2.Location = New System.Drawing.Point(319, 60)
        Me.tbReferencia2.MaxLength = 50
        Me.tbReferencia2.Name = "tbReferencia2"
        Me.tbReferencia2.Size = New System.Drawing.Size(141, 20)
        Me.tbReferencia2.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(250, 63)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Referencia2"
        '
        'tbReferencia1
        '
        Me.tbReferencia1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbReferencia1.Location = New System.Drawing.Point(105, 60)
        Me.tbReferencia1.MaxLength = 50
        Me.tbReferencia1.Name = "tbReferencia1"
        Me.tbReferencia1.Size = New System.Drawing.Size(141, 20)
        Me.tbReferencia1.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 13)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Referencia1"
        '
        'lblAccionReferencia
        '
        Me.lblAccionReferencia.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblAccionReferencia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAccionReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccionReferencia.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblAccionReferencia.Location = New System.Drawing.Point(339, 136)
        Me.lblAccionReferencia.Name = "lblAccionReferencia"
        Me.lblAccionReferencia.Size = New System.Drawing.Size(340, 51)
        Me.lblAccionReferencia.TabIndex = 14
        '
        'tbOrdenDeCompra
        '
        Me.tbOrdenDeCompra.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbOrdenDeCompra.Location = New System.Drawing.Point(105, 37)
        Me.tbOrdenDeCompra.MaxLength = 20
        Me.tbOrdenDeCompra.Name = "tbOrdenDeCompra"
        Me.tbOrdenDeCompra.Size = New System.Drawing.Size(141, 20)
        Me.tbOrdenDeCompra.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Orden de Compra"
        '
        'lblAccionOrdenDeCompra
        '
        Me.lblAccionOrdenDeCompra.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblAccionOrdenDeCompra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAccionOrdenDeCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccionOrdenDeCompra.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblAccionOrdenDeCompra.Location = New System.Drawing.Point(6, 136)
        Me.lblAccionOrdenDeCompra.Name = "lblAccionOrdenDeCompra"
        Me.lblAccionOrdenDeCompra.Size = New System.Drawing.Size(327, 50)
        Me.lblAccionOrdenDeCompra.TabIndex = 12
        '
        'cbTiposDeProveedor
        '
        Me.cbTiposDeProveedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTiposDeProveedor.FormattingEnabled = True
        Me.cbTiposDeProveedor.Location = New System.Drawing.Point(105, 13)
        Me.cbTiposDeProveedor.Name = "cbTiposDeProveedor"
        Me.cbTiposDeProveedor.Size = New System.Drawing.Size(141, 21)
        Me.cbTiposDeProveedor.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Tipo de proveedor"
        '
        'tbCodigo
        '
        Me.tbCodigo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbCodigo.Location = New System.Drawing.Point(319, 16)
        Me.tbCodigo.MaxLength = 30
        Me.tbCodigo.Name = "tbCodigo"
        Me.tbCodigo.Size = New System.Drawing.Size(121, 20)
        Me.tbCodigo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(274, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Código"
        '
        'tpEntrega
        '
        Me.tpEntrega.Controls.Add(Me.GroupBox1)
        Me.tpEntrega.Location = New System.Drawing.Point(4, 22)
        Me.tpEntrega.Name = "tpEntrega"
        Me.tpEntrega.Padding = New System.Windows.Forms.Padding(3)
        Me.tpEntrega.Size = New System.Drawing.Size(694, 195)
        Me.tpEntrega.TabIndex = 1
        Me.tpEntrega.Text = "Planta de entrega"
        Me.tpEntrega.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbLocalidades)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.tbSociedadSAP)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.tbCorreo2)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.tbEnlaceCXP2)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.tbCorreo)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.tbEnlaceCXP)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.tbDireccion)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cbPlantas)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cbCentrosDeDistribucion)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(686, 189)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'cbLocalidades
        '
        Me.cbLocalidades.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLocalidades.FormattingEnabled = True
        Me.cbLocalidades.Location = New System.Drawing.Point(117, 43)
        Me.cbLocalidades.Name = "cbLocalidades"
        Me.cbLocalidades.Size = New System.Drawing.Size(194, 21)
        Me.cbLocalidades.TabIndex = 5
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 46)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(64, 13)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Localidades"
        '
        'tbSociedadSAP
        '
        Me.tbSociedadSAP.Enabled = False
        Me.tbSociedadSAP.Location = New System.Drawing.Point(401, 14)
        Me.tbSociedadSAP.Name = "tbSociedadSAP"
        Me.tbSociedadSAP.ReadOnly = True
        Me.tbSociedadSAP.Size = New System.Drawing.Size(121, 20)
        Me.tbSociedadSAP.TabIndex = 3
        Me.tbSociedadSAP.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(321, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(76, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Sociedad SAP"
        '
        'tbCorreo2
        '
        Me.tbCorreo2.Enabled = False
        Me.tbCorreo2.Location = New System.Drawing.Point(327, 147)
        Me.tbCorreo2.Name = "tbCorreo2"
        Me.tbCorreo2.ReadOnly = True
        Me.tbCorreo2.Size = New System.Drawing.Size(341, 20)
        Me.tbCorreo2.TabIndex = 17
        Me.tbCorreo2.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(281, 150)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Correo"
        '
        'tbEnlaceCXP2
        '
        Me.tbEnlaceCXP2.Enabled = False
        Me.tbEnlaceCXP2.Location = New System.Drawing.Point(73, 147)
        Me.tbEnlaceCXP2.Name = "tbEnlaceCXP2"
        Me.tbEnlaceCXP2.ReadOnly = True
        Me.tbEnlaceCXP2.Size = New System.Drawing.Size(191, 20)
        Me.tbEnlaceCXP2.TabIndex = 15
        Me.tbEnlaceCXP2.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(7, 150)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Enlace CXP"
        '
        'tbCorreo
        '
        Me.tbCorreo.Enabled = False
        Me.tbCorreo.Location = New System.Drawing.Point(327, 121)
        Me.tbCorreo.Name = "tbCorreo"
        Me.tbCorreo.ReadOnly = True
        Me.tbCorreo.Size = New System.Drawing.Size(341, 20)
        Me.tbCorreo.TabIndex = 13
        Me.tbCorreo.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(281, 124)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Correo"
        '
        'tbEnlaceCXP
        '
        Me.tbEnlaceCXP.Enabled = False
        Me.tbEnlaceCXP.Location = New System.Drawing.Point(73, 121)
        Me.tbEnlaceCXP.Name = "tbEnlaceCXP"
        Me.tbEnlaceCXP.ReadOnly = True
        Me.tbEnlaceCXP.Size = New System.Drawing.Size(191, 20)
        Me.tbEnlaceCXP.TabIndex = 11
        Me.tbEnlaceCXP.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Enlace CXP"
        '
        'tbDireccion
        '
        Me.tbDireccion.Enabled = False
        Me.tbDireccion.Location = New System.Drawing.Point(73, 70)
        Me.tbDireccion.Multiline = True
        Me.tbDireccion.Name = "tbDireccion"
        Me.tbDireccion.ReadOnly = True
        Me.tbDireccion.Size = New System.Drawing.Size(595, 48)
        Me.tbDireccion.TabIndex = 9
        Me.tbDireccion.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Direccion"
        '
        'cbPlantas
        '
        Me.cbPlantas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPlantas.FormattingEnabled = True
        Me.cbPlantas.Location = New System.Drawing.Point(401, 43)
        Me.cbPlantas.Name = "cbPlantas"
        Me.cbPlantas.Size = New System.Drawing.Size(267, 21)
        Me.cbPlantas.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(324, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Plantas"
        '
        'cbCentrosDeDistribucion
        '
        Me.cbCentrosDeDistribucion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCentrosDeDistribucion.FormattingEnabled = True
        Me.cbCentrosDeDistribucion.Location = New System.Drawing.Point(117, 13)
        Me.cbCentrosDeDistribucion.Name = "cbCentrosDeDistribucion"
        Me.cbCentrosDeDistribucion.Size = New System.Drawing.Size(194, 21)
        Me.cbCentrosDeDistribucion.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Centro de Distribucion"
        '
        'tpDetalles
        '
        Me.tpDetalles.Controls.Add(Me.dgvDetalles)
        Me.tpDetalles.Location = New System.Drawing.Point(4, 22)
        Me.tpDetalles.Name = "tpDetalles"
        Me.tpDetalles.Size = New System.Drawing.Size(694, 195)
        Me.tpDetalles.TabIndex = 2
        Me.tpDetalles.Text = "Detalles"
        Me.tpDetalles.UseVisualStyleBackColor = True
        '
        'dgvDetalles
        '
        Me.dgvDetalles.AllowUserToAddRows = False
        Me.dgvDetalles.AllowUserToDeleteRows = False
        Me.dgvDetalles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GDNumero, Me.GDCodigo, Me.GDDescripcion, Me.GDUnidad, Me.GDCantidad, Me.GDPrecioSinIVA, Me.GDPrecioConIVA, Me.GDImporteSinIVA, Me.GDImporteConIVA})
        Me.dgvDetalles.Location = New System.Drawing.Point(3, 3)
        Me.dgvDetalles.Name = "dgvDetalles"
        Me.dgvDetalles.Size = New System.Drawing.Size(688, 188)
        Me.dgvDetalles.TabIndex = 0
        '
        'GDNumero
        '
        Me.GDNumero.HeaderText = "Numero"
        Me.GDNumero.Name = "GDNumero"
        Me.GDNumero.ReadOnly = True
        '
        'GDCodigo
        '
        Me.GDCodigo.HeaderText = "Código"
        Me.GDCodigo.Name = "GDCodigo"
        '
        'GDDescripcion
        '
        Me.GDDescripcion.HeaderText = "Descripcion"
        Me.GDDescripcion.Name = "GDDescripcion"
        '
        'GDUnidad
        '
        Me.GDUnidad.HeaderText = "Unidad"
        Me.GDUnidad.Name = "GDUnidad"
        Me.GDUnidad.ReadOnly = True
        '
        'GDCantidad
        '
        DataGridViewCellStyle23.Format = "N3"
        DataGridViewCellStyle23.NullValue = "0"
        Me.GDCantidad.DefaultCellStyle = DataGridViewCellStyle23
        Me.GDCantidad.HeaderText = "Cantidad"
        Me.GDCantidad.Name = "GDCantidad"
        '
        'GDPrecioSinIVA
        '
        DataGridViewCellStyle24.Format = "N2"
        DataGridViewCellStyle24.NullValue = "0"
        Me.GDPrecioSinIVA.DefaultCellStyle = DataGridViewCellStyle24
        Me.GDPrecioSinIVA.HeaderText = "Precio sin IVA"
        Me.GDPrecioSinIVA.Name = "GDPrecioSinIVA"
        '
        'GDPrecioConIVA
        '
        DataGridViewCellStyle25.Format = "N2"
        DataGridViewCellStyle25.NullValue = "0"
        Me.GDPrecioConIVA.DefaultCellStyle = DataGridViewCellStyle25
        Me.GDPrecioConIVA.HeaderText = "Precio con IVA"
        Me.GDPrecioConIVA.Name = "GDPrecioConIVA"
        '
        'GDImporteSinIVA
        '
        DataGridViewCellStyle26.Format = "N2"
        DataGridViewCellStyle26.NullValue = "0"
        Me.GDImporteSinIVA.DefaultCellStyle = DataGridViewCellStyle26
        Me.GDImporteSinIVA.HeaderText = "Importe sin IVA"
        Me.GDImporteSinIVA.Name = "GDImporteSinIVA"
        '
        'GDImporteConIVA
        '
        DataGridViewCellStyle27.Format = "N2"
        DataGridViewCellStyle27.NullValue = "0"
        Me.GDImporteConIVA.DefaultCellStyle = DataGridViewCellStyle27
        Me.GDImporteConIVA.HeaderText = "Importe con IVA"
        Me.GDImporteConIVA.Name = "GDImporteConIVA"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.tbTipoDeDocumento)
        Me.GroupBox4.Controls.Add(Me.dtpFecha)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.tbFolio)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.tbSerie)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(695, 56)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Factura"
        '
        'tbTipoDeDocumento
        '
        Me.tbTipoDeDocumento.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbTipoDeDocumento.Enabled = False
        Me.tbTipoDeDocumento.Location = New System.Drawing.Point(111, 23)
        Me.tbTipoDeDocumento.Name = "tbTipoDeDocumento"
        Me.tbTipoDeDocumento.ReadOnly = True
        Me.tbTipoDeDocumento.Size = New System.Drawing.Size(109, 20)
        Me.tbTipoDeDocumento.TabIndex = 1
        Me.tbTipoDeDocumento.TabStop = False
        '
        'dtpFecha
        '
        Me.dtpFecha.Location = New System.Drawing.Point(489, 23)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(200, 20)
        Me.dtpFecha.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(448, 26)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(37, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Fecha"
        '
        'tbFolio
        '
        Me.tbFolio.Enabled = False
        Me.tbFolio.Location = New System.Drawing.Point(362, 23)
        Me.tbFolio.MaxLength = 35
        Me.tbFolio.Name = "tbFolio"
        Me.tbFolio.ReadOnly = True
        Me.tbFolio.Size = New System.Drawing.Size(73, 20)
        Me.tbFolio.TabIndex = 5
        Me.tbFolio.TabStop = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(333, 26)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(29, 13)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Folio"
        '
        'tbSerie
        '
        Me.tbSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbSerie.Enabled = False
        Me.tbSerie.Location = New System.Drawing.Point(273, 23)
        Me.tbSerie.MaxLength = 20
        Me.tbSerie.Name = "tbSerie"
        Me.tbSerie.ReadOnly = True
        Me.tbSerie.Size = New System.Drawing.Size(53, 20)
        Me.tbSerie.TabIndex = 3
        Me.tbSerie.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(243, 26)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(31, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Serie"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 26)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(99, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Tipo de documento"
        '
        'ucAddaRenmeno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "ucAddaRenmeno"
        Me.Size = New System.Drawing.Size(709, 364)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpMoneda.ResumeLayout(False)
        Me.tpMoneda.PerformLayout()
        Me.tpProveedor.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tpEntrega.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpDetalles.ResumeLayout(False)
        CType(Me.dgvDetalles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents tbTotal As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents tbTransferencias As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents tbRetenciones As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents tbSubTotal As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tpMoneda As TabPage
    Friend WithEvents tbTipoDeCambio As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cbTipoDeMoneda As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents tpProveedor As TabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents tbReferencia1 As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents lblAccionReferencia As Label
    Friend WithEvents tbOrdenDeCompra As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents lblAccionOrdenDeCompra As Label
    Friend WithEvents cbTiposDeProveedor As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents tbCodigo As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents tpEntrega As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents tbCorreo2 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents tbEnlaceCXP2 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents tbCorreo As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents tbEnlaceCXP As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents tbDireccion As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cbPlantas As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cbCentrosDeDistribucion As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents tpDetalles As TabPage
    Friend WithEvents dgvDetalles As DataGridView
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label23 As Label
    Friend WithEvents tbFolio As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents tbSerie As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents tbReferencia2 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents tbSociedadSAP As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents cbLocalidades As ComboBox
    Friend WithEvents Label25 As Label
    Friend WithEvents GDNumero As DataGridViewTextBoxColumn
    Friend WithEvents GDCodigo As DataGridViewTextBoxColumn
    Friend WithEvents GDDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents GDUnidad As DataGridViewTextBoxColumn
    Friend WithEvents GDCantidad As DataGridViewTextBoxColumn
    Friend WithEvents GDPrecioSinIVA As DataGridViewTextBoxColumn
    Friend WithEvents GDPrecioConIVA As DataGridViewTextBoxColumn
    Friend WithEvents GDImporteSinIVA As DataGridViewTextBoxColumn
    Friend WithEvents GDImporteConIVA As DataGridViewTextBoxColumn
    Friend WithEvents dtpFecha As DateTimePicker
    Friend WithEvents Label27 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents tbTipoDeDocumento As TextBox
End Class
