<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCorteDeCaja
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnBorrarCaja = New System.Windows.Forms.Button()
        Me.dtpHoraHasta = New System.Windows.Forms.DateTimePicker()
        Me.dtpHoraDesde = New System.Windows.Forms.DateTimePicker()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.txtCajero = New System.Windows.Forms.TextBox()
        Me.txtCaja = New System.Windows.Forms.TextBox()
        Me.txtAlmacen = New System.Windows.Forms.TextBox()
        Me.cmbCajeros = New System.Windows.Forms.ComboBox()
        Me.cmbCajas = New System.Windows.Forms.ComboBox()
        Me.cmbAlmacenes = New System.Windows.Forms.ComboBox()
        Me.BtnBorrarCajero = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpCaratula = New System.Windows.Forms.TabPage()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpCaratula.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnBorrarCaja)
        Me.GroupBox1.Controls.Add(Me.dtpHoraHasta)
        Me.GroupBox1.Controls.Add(Me.dtpHoraDesde)
        Me.GroupBox1.Controls.Add(Me.dtpFecha)
        Me.GroupBox1.Controls.Add(Me.txtCajero)
        Me.GroupBox1.Controls.Add(Me.txtCaja)
        Me.GroupBox1.Controls.Add(Me.txtAlmacen)
        Me.GroupBox1.Controls.Add(Me.cmbCajeros)
        Me.GroupBox1.Controls.Add(Me.cmbCajas)
        Me.GroupBox1.Controls.Add(Me.cmbAlmacenes)
        Me.GroupBox1.Controls.Add(Me.BtnBorrarCajero)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(652, 111)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Parametros para emisión de corte de caja"
        '
        'btnBorrarCaja
        '
        Me.btnBorrarCaja.Location = New System.Drawing.Point(190, 52)
        Me.btnBorrarCaja.Name = "btnBorrarCaja"
        Me.btnBorrarCaja.Size = New System.Drawing.Size(20, 22)
        Me.btnBorrarCaja.TabIndex = 6
        Me.btnBorrarCaja.Text = "X"
        Me.btnBorrarCaja.UseVisualStyleBackColor = True
        '
        'dtpHoraHasta
        '
        Me.dtpHoraHasta.Checked = False
        Me.dtpHoraHasta.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpHoraHasta.Location = New System.Drawing.Point(267, 82)
        Me.dtpHoraHasta.Name = "dtpHoraHasta"
        Me.dtpHoraHasta.ShowCheckBox = True
        Me.dtpHoraHasta.ShowUpDown = True
        Me.dtpHoraHasta.Size = New System.Drawing.Size(109, 20)
        Me.dtpHoraHasta.TabIndex = 16
        Me.dtpHoraHasta.Value = New Date(2012, 10, 21, 21, 0, 0, 0)
        '
        'dtpHoraDesde
        '
        Me.dtpHoraDesde.Checked = False
        Me.dtpHoraDesde.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpHoraDesde.Location = New System.Drawing.Point(81, 79)
        Me.dtpHoraDesde.Name = "dtpHoraDesde"
        Me.dtpHoraDesde.ShowCheckBox = True
        Me.dtpHoraDesde.ShowUpDown = True
        Me.dtpHoraDesde.Size = New System.Drawing.Size(105, 20)
        Me.dtpHoraDesde.TabIndex = 14
        Me.dtpHoraDesde.Value = New Date(2012, 10, 21, 9, 0, 0, 0)
        '
        'dtpFecha
        '
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(550, 53)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(96, 20)
        Me.dtpFecha.TabIndex = 12
        '
        'txtCajero
        '
        Me.txtCajero.BackColor = System.Drawing.Color.Yellow
        Me.txtCajero.Location = New System.Drawing.Point(268, 53)
        Me.txtCajero.Name = "txtCajero"
        Me.txtCajero.ReadOnly = True
        Me.txtCajero.Size = New System.Drawing.Size(20, 20)
        Me.txtCajero.TabIndex = 8
        Me.txtCajero.TabStop = False
        Me.txtCajero.Visible = False
        '
        'txtCaja
        '
        Me.txtCaja.BackColor = System.Drawing.Color.Yellow
        Me.txtCaja.Location = New System.Drawing.Point(83, 53)
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.ReadOnly = True
        Me.txtCaja.Size = New System.Drawing.Size(20, 20)
        Me.txtCaja.TabIndex = 4
        Me.txtCaja.TabStop = False
        Me.txtCaja.Visible = False
        '
        'txtAlmacen
        '
        Me.txtAlmacen.BackColor = System.Drawing.Color.Yellow
        Me.txtAlmacen.Location = New System.Drawing.Point(83, 26)
        Me.txtAlmacen.Name = "txtAlmacen"
        Me.txtAlmacen.ReadOnly = True
        Me.txtAlmacen.Size = New System.Drawing.Size(20, 20)
        Me.txtAlmacen.TabIndex = 1
        Me.txtAlmacen.TabStop = False
        Me.txtAlmacen.Visible = False
        '
        'cmbCajeros
        '
        Me.cmbCajeros.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCajeros.FormattingEnabled = True
        Me.cmbCajeros.Location = New System.Drawing.Point(266, 53)
        Me.cmbCajeros.Name = "cmbCajeros"
        Me.cmbCajeros.Size = New System.Drawing.Size(202, 21)
        Me.cmbCajeros.TabIndex = 9
        '
        'cmbCajas
        '
        Me.cmbCajas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCajas.FormattingEnabled = True
        Me.cmbCajas.Location = New System.Drawing.Point(81, 52)
        Me.cmbCajas.Name = "cmbCajas"
        Me.cmbCajas.Size = New System.Drawing.Size(105, 21)
        Me.cmbCajas.TabIndex = 5
        '
        'cmbAlmacenes
        '
        Me.cmbAlmacenes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAlmacenes.FormattingEnabled = True
        Me.cmbAlmacenes.Location = New System.Drawing.Point(81, 25)
        Me.cmbAlmacenes.Name = "cmbAlmacenes"
        Me.cmbAlmacenes.Size = New System.Drawing.Size(564, 21)
        Me.cmbAlmacenes.TabIndex = 2
        '
        'BtnBorrarCajero
        '
        Me.BtnBorrarCajero.Location = New System.Drawing.Point(469, 53)
        Me.BtnBorrarCajero.Name = "BtnBorrarCajero"
        Me.BtnBorrarCajero.Size = New System.Drawing.Size(20, 22)
        Me.BtnBorrarCajero.TabIndex = 10
        Me.BtnBorrarCajero.Text = "X"
        Me.BtnBorrarCajero.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(202, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Hora de fin"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Hora de inicio"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(507, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Fecha"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(223, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Cajero"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Caja"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Almacen"
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(661, 26)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(75, 77)
        Me.btnGenerar.TabIndex = 2
        Me.btnGenerar.Text = "Generar"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpCaratula)
        Me.TabControl1.Location = New System.Drawing.Point(3, 120)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(737, 462)
        Me.TabControl1.TabIndex = 3
        '
        'tpCaratula
        '
        Me.tpCaratula.Controls.Add(Me.CrystalReportViewer1)
        Me.tpCaratula.Location = New System.Drawing.Point(4, 22)
        Me.tpCaratula.Name = "tpCaratula"
        Me.tpCaratula.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCaratula.Size = New System.Drawing.Size(729, 436)
        Me.tpCaratula.TabIndex = 0
        Me.tpCaratula.Text = "Caratula"
        Me.tpCaratula.UseVisualStyleBackColor = True
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(3, 3)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ShowCloseButton = False
        Me.CrystalReportViewer1.ShowGroupTreeButton = False
        Me.CrystalReportViewer1.ShowLogo = False
        Me.CrystalReportViewer1.ShowParameterPanelButton = False
        Me.CrystalReportViewer1.ShowRefreshButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(723, 430)
        Me.CrystalReportViewer1.TabIndex = 0
        Me.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        '
        'ucCorteDeCaja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ucCorteDeCaja"
        Me.Size = New System.Drawing.Size(743, 585)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpCaratula.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCajero As System.Windows.Forms.TextBox
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents txtAlmacen As System.Windows.Forms.TextBox
    Friend WithEvents cmbCajeros As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCajas As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAlmacenes As System.Windows.Forms.ComboBox
    Friend WithEvents BtnBorrarCajero As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGenerar As System.Windows.Forms.Button
    Friend WithEvents dtpHoraHasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpHoraDesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpCaratula As System.Windows.Forms.TabPage
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents btnBorrarCaja As System.Windows.Forms.Button

End Class
