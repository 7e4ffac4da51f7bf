<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBuscarCodProdSAT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucBuscarCodProdSAT))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gbSeleccionDeBusqueda = New System.Windows.Forms.GroupBox()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.txtCadena = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboClases = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboGrupos = New System.Windows.Forms.ComboBox()
        Me.cboDivisiones = New System.Windows.Forms.ComboBox()
        Me.cboTipos = New System.Windows.Forms.ComboBox()
        Me.dgvProductos = New System.Windows.Forms.DataGridView()
        Me.dgvClave = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDivision = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvGrupo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvClase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvSubClase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDescripcion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.gbBotonesPaginacion = New System.Windows.Forms.GroupBox()
        Me.lblPaginas = New System.Windows.Forms.Label()
        Me.lblPagina = New System.Windows.Forms.Label()
        Me.btnFinal = New System.Windows.Forms.Button()
        Me.btnAdelante = New System.Windows.Forms.Button()
        Me.btnAtras = New System.Windows.Forms.Button()
        Me.btnInicio = New System.Windows.Forms.Button()
        Me.lblDiagonal = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRegistro = New System.Windows.Forms.TextBox()
        Me.txtSalir = New System.Windows.Forms.TextBox()
        Me.gbSeleccionDeBusqueda.SuspendLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBotonesPaginacion.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbSeleccionDeBusqueda
        '
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.btnBuscar)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.txtCadena)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.Label5)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.Label4)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.cboClases)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.Label3)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.Label2)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.Label1)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.cboGrupos)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.cboDivisiones)
        Me.gbSeleccionDeBusqueda.Controls.Add(Me.cboTipos)
        Me.gbSeleccionDeBusqueda.Location = New System.Drawing.Point(3, 3)
        Me.gbSeleccionDeBusqueda.Name = "gbSeleccionDeBusqueda"
        Me.gbSeleccionDeBusqueda.Size = New System.Drawing.Size(554, 154)
        Me.gbSeleccionDeBusqueda.TabIndex = 0
        Me.gbSeleccionDeBusqueda.TabStop = False
        Me.gbSeleccionDeBusqueda.Text = "Selección de búsqueda."
        '
        'btnBuscar
        '
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(458, 123)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(89, 25)
        Me.btnBuscar.TabIndex = 10
        Me.btnBuscar.Text = "&Buscar"
        Me.btnBuscar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'txtCadena
        '
        Me.txtCadena.Location = New System.Drawing.Point(56, 126)
        Me.txtCadena.Name = "txtCadena"
        Me.txtCadena.Size = New System.Drawing.Size(396, 20)
        Me.txtCadena.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Texto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Clase"
        '
        'cboClases
        '
        Me.cboClases.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboClases.FormattingEnabled = True
        Me.cboClases.Location = New System.Drawing.Point(56, 100)
        Me.cboClases.Name = "cboClases"
        Me.cboClases.Size = New System.Drawing.Size(491, 21)
        Me.cboClases.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Grupo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Division"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tipo"
        '
        'cboGrupos
        '
        Me.cboGrupos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGrupos.FormattingEnabled = True
        Me.cboGrupos.Location = New System.Drawing.Point(56, 73)
        Me.cboGrupos.Name = "cboGrupos"
        Me.cboGrupos.Size = New System.Drawing.Size(491, 21)
        Me.cboGrupos.TabIndex = 5
        '
        'cboDivisiones
        '
        Me.cboDivisiones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDivisiones.FormattingEnabled = True
        Me.cboDivisiones.Location = New System.Drawing.Point(56, 46)
        Me.cboDivisiones.Name = "cboDivisiones"
        Me.cboDivisiones.Size = New System.Drawing.Size(491, 21)
        Me.cboDivisiones.TabIndex = 3
        '
        'cboTipos
        '
        Me.cboTipos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipos.FormattingEnabled = True
        Me.cboTipos.Items.AddRange(New Object() {"PRODUCTOS", "SERVICIOS"})
        Me.cboTipos.Location = New System.Drawing.Point(56, 19)
        Me.cboTipos.Name = "cboTipos"
        Me.cboTipos.Size = New System.Drawing.Size(170, 21)
        Me.cboTipos.TabIndex = 1
        '
        'dgvProductos
        '
        Me.dgvProductos.AllowUserToAddRows = False
        Me.dgvProductos.AllowUserToDeleteRows = False
        Me.dgvProductos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvProductos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvProductos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProductos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvProductos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvClave, Me.dgvDivision, Me.dgvGrupo, Me.dgvClase, Me.dgvSubClase, Me.dgvDescripcion})
        Me.dgvProductos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvProductos.Location = New System.Drawing.Point(3, 163)
        Me.dgvProductos.Name = "dgvProductos"
        Me.dgvProductos.ReadOnly = True
        Me.dgvProductos.Size = New System.Drawing.Size(842, 320)
        Me.dgvProductos.StandardTab = True
        Me.dgvProductos.TabIndex = 3
        '
        'dgvClave
        '
        Me.dgvClave.HeaderText = "Clave"
        Me.dgvClave.Name = "dgvClave"
        Me.dgvClave.ReadOnly = True
        Me.dgvClave.Visible = False
        Me.dgvClave.Width = 59
        '
        'dgvDivision
        '
        Me.dgvDivision.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvDivision.HeaderText = "Div"
        Me.dgvDivision.Name = "dgvDivision"
        Me.dgvDivision.ReadOnly = True
        Me.dgvDivision.ToolTipText = "División"
        Me.dgvDivision.Width = 48
        '
        'dgvGrupo
        '
        Me.dgvGrupo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvGrupo.HeaderText = "Gpo"
        Me.dgvGrupo.Name = "dgvGrupo"
        Me.dgvGrupo.ReadOnly = True
        Me.dgvGrupo.ToolTipText = "Grupo"
        Me.dgvGrupo.Width = 52
        '
        'dgvClase
        '
        Me.dgvClase.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvClase.HeaderText = "Cla"
        Me.dgvClase.Name = "dgvClase"
        Me.dgvClase.ReadOnly = True
        Me.dgvClase.ToolTipText = "Clase"
        Me.dgvClase.Width = 47
        '
        'dgvSubClase
        '
        Me.dgvSubClase.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvSubClase.HeaderText = "SbC"
        Me.dgvSubClase.Name = "dgvSubClase"
        Me.dgvSubClase.ReadOnly = True
        Me.dgvSubClase.ToolTipText = "Sub Clase"
        Me.dgvSubClase.Width = 52
        '
        'dgvDescripcion
        '
        Me.dgvDescripcion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.dgvDescripcion.HeaderText = "Descripción"
        Me.dgvDescripcion.Name = "dgvDescripcion"
        Me.dgvDescripcion.ReadOnly = True
        Me.dgvDescripcion.ToolTipText = "Descripción"
        Me.dgvDescripcion.Width = 88
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Image = CType(resources.GetObject("btnAceptar.Image"), System.Drawing.Image)
        Me.btnAceptar.Location = New System.Drawing.Point(753, 489)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(92, 70)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'gbBotonesPaginacion
        '
        Me.gbBotonesPaginacion.Controls.Add(Me.lblPaginas)
        Me.gbBotonesPaginacion.Controls.Add(Me.lblPagina)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnFinal)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnAdelante)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnAtras)
        Me.gbBotonesPaginacion.Controls.Add(Me.btnInicio)
        Me.gbBotonesPaginacion.Controls.Add(Me.lblDiagonal)
        Me.gbBotonesPaginacion.Controls.Add(Me.Label6)
        Me.gbBotonesPaginacion.Location = New System.Drawing.Point(558, 99)
        Me.gbBotonesPaginacion.Name = "gbBotonesPaginacion"
        Me.gbBotonesPaginacion.Size = New System.Drawing.Size(189, 58)
        Me.gbBotonesPaginacion.TabIndex = 2
        Me.gbBotonesPaginacion.TabStop = False
        '
        'lblPaginas
        '
        Me.lblPaginas.BackColor = System.Drawing.Color.White
        Me.lblPaginas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPaginas.Location = New System.Drawing.Point(100, 25)
        Me.lblPaginas.Name = "lblPaginas"
        Me.lblPaginas.Size = New System.Drawing.Size(27, 23)
        Me.lblPaginas.TabIndex = 5
        Me.lblPaginas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPagina
        '
        Me.lblPagina.BackColor = System.Drawing.Color.White
        Me.lblPagina.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPagina.Location = New System.Drawing.Point(61, 25)
        Me.lblPagina.Name = "lblPagina"
        Me.lblPagina.Size = New System.Drawing.Size(27, 23)
        Me.lblPagina.TabIndex = 3
        Me.lblPagina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFinal
        '
        Me.btnFinal.BackgroundImage = CType(resources.GetObject("btnFinal.BackgroundImage"), System.Drawing.Image)
        Me.btnFinal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnFinal.Location = New System.Drawing.Point(155, 25)
        Me.btnFinal.Name = "btnFinal"
        Me.btnFinal.Size = New System.Drawing.Size(27, 23)
        Me.btnFinal.TabIndex = 7
        Me.btnFinal.UseVisualStyleBackColor = True
        '
        'btnAdelante
        '
        Me.btnAdelante.BackgroundImage = CType(resources.GetObject("btnAdelante.BackgroundImage"), System.Drawing.Image)
        Me.btnAdelante.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAdelante.Location = New System.Drawing.Point(129, 25)
        Me.btnAdelante.Name = "btnAdelante"
        Me.btnAdelante.Size = New System.Drawing.Size(27, 23)
        Me.btnAdelante.TabIndex = 6
        Me.btnAdelante.UseVisualStyleBackColor = True
        '
        'btnAtras
        '
        Me.btnAtras.BackgroundImage = CType(resources.GetObject("btnAtras.BackgroundImage"), System.Drawing.Image)
        Me.btnAtras.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAtras.Location = New System.Drawing.Point(33, 25)
        Me.btnAtras.Name = "btnAtras"
        Me.btnAtras.Size = New System.Drawing.Size(27, 23)
        Me.btnAtras.TabIndex = 2
        Me.btnAtras.UseVisualStyleBackColor = True
        '
        'btnInicio
        '
        Me.btnInicio.BackgroundImage = CType(resources.GetObject("btnInicio.BackgroundImage"), System.Drawing.Image)
        Me.btnInicio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnInicio.Location = New System.Drawing.Point(7, 25)
        Me.btnInicio.Name = "btnInicio"
        Me.btnInicio.Size = New System.Drawing.Size(27, 23)
        Me.btnInicio.TabIndex = 1
        Me.btnInicio.UseVisualStyleBackColor = True
        '
        'lblDiagonal
        '
        Me.lblDiagonal.AutoSize = True
        Me.lblDiagonal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagonal.Location = New System.Drawing.Point(88, 30)
        Me.lblDiagonal.Name = "lblDiagonal"
        Me.lblDiagonal.Size = New System.Drawing.Size(13, 13)
        Me.lblDiagonal.TabIndex = 4
        Me.lblDiagonal.Text = "/"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = ".............. PAGINA ............."
        '
        'txtRegistro
        '
        Me.txtRegistro.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegistro.BackColor = System.Drawing.Color.Yellow
        Me.txtRegistro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegistro.Enabled = False
        Me.txtRegistro.Location = New System.Drawing.Point(727, 515)
        Me.txtRegistro.Name = "txtRegistro"
        Me.txtRegistro.ReadOnly = True
        Me.txtRegistro.Size = New System.Drawing.Size(20, 20)
        Me.txtRegistro.TabIndex = 8
        Me.txtRegistro.TabStop = False
        Me.txtRegistro.Visible = False
        '
        'txtSalir
        '
        Me.txtSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSalir.BackColor = System.Drawing.Color.Yellow
        Me.txtSalir.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSalir.Enabled = False
        Me.txtSalir.Location = New System.Drawing.Point(825, 3)
        Me.txtSalir.Name = "txtSalir"
        Me.txtSalir.ReadOnly = True
        Me.txtSalir.Size = New System.Drawing.Size(20, 20)
        Me.txtSalir.TabIndex = 9
        Me.txtSalir.TabStop = False
        Me.txtSalir.Text = "S"
        Me.txtSalir.Visible = False
        '
        'ucBuscarCodProdSAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtSalir)
        Me.Controls.Add(Me.txtRegistro)
        Me.Controls.Add(Me.gbBotonesPaginacion)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.dgvProductos)
        Me.Controls.Add(Me.gbSeleccionDeBusqueda)
        Me.Name = "ucBuscarCodProdSAT"
        Me.Size = New System.Drawing.Size(848, 562)
        Me.gbSeleccionDeBusqueda.ResumeLayout(False)
        Me.gbSeleccionDeBusqueda.PerformLayout()
        CType(Me.dgvProductos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBotonesPaginacion.ResumeLayout(False)
        Me.gbBotonesPaginacion.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents gbSeleccionDeBusqueda As GroupBox
    Friend WithEvents cboGrupos As ComboBox
    Friend WithEvents cboDivisiones As ComboBox
    Friend WithEvents cboTipos As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cboClases As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents dgvProductos As DataGridView
    Friend WithEvents btnAceptar As Button
    Friend WithEvents gbBotonesPaginacion As GroupBox
    Friend WithEvents lblPaginas As Label
    Friend WithEvents lblPagina As Label
    Friend WithEvents btnFinal As Button
    Friend WithEvents btnAdelante As Button
    Friend WithEvents btnAtras As Button
    Friend WithEvents btnInicio As Button
    Friend WithEvents lblDiagonal As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCadena As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRegistro As TextBox
    Friend WithEvents btnBuscar As Button
    Friend WithEvents dgvClave As DataGridViewTextBoxColumn
    Friend WithEvents dgvDivision As DataGridViewTextBoxColumn
    Friend WithEvents dgvGrupo As DataGridViewTextBoxColumn
    Friend WithEvents dgvClase As DataGridViewTextBoxColumn
    Friend WithEvents dgvSubClase As DataGridViewTextBoxColumn
    Friend WithEvents dgvDescripcion As DataGridViewTextBoxColumn
    Friend WithEvents txtSalir As TextBox
End Class
