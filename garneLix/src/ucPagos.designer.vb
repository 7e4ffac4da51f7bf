<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPagos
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvDocumentos = New System.Windows.Forms.DataGridView()
        Me.MetodoDePago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Institucion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Documento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumDeInst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvPagos = New System.Windows.Forms.DataGridView()
        Me.gAlmacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gCaja = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gOperacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gSecuencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gFechaProgramada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gTotalAPagar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gMonedaNacional = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gVales = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gMonedaExtranjera = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gTipoDeMoneda = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gTipoDeCambio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gValorDeCambio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gDocumentos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gDocumentosInternos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gTotalPagado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gFacturado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.dgvDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvDocumentos
        '
        Me.dgvDocumentos.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvDocumentos.AllowUserToAddRows = False
        Me.dgvDocumentos.AllowUserToDeleteRows = False
        Me.dgvDocumentos.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvDocumentos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDocumentos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDocumentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDocumentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MetodoDePago, Me.Institucion, Me.Documento, Me.Valor, Me.NumDeInst})
        Me.dgvDocumentos.Location = New System.Drawing.Point(3, 202)
        Me.dgvDocumentos.MultiSelect = False
        Me.dgvDocumentos.Name = "dgvDocumentos"
        Me.dgvDocumentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDocumentos.Size = New System.Drawing.Size(808, 172)
        Me.dgvDocumentos.TabIndex = 16
        '
        'MetodoDePago
        '
        Me.MetodoDePago.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.MetodoDePago.HeaderText = "Metodo"
        Me.MetodoDePago.Name = "MetodoDePago"
        Me.MetodoDePago.ReadOnly = True
        Me.MetodoDePago.Width = 80
        '
        'Institucion
        '
        Me.Institucion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Institucion.DefaultCellStyle = DataGridViewCellStyle2
        Me.Institucion.HeaderText = "Institucion"
        Me.Institucion.Name = "Institucion"
        Me.Institucion.ReadOnly = True
        Me.Institucion.Width = 96
        '
        'Documento
        '
        Me.Documento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Documento.DefaultCellStyle = DataGridViewCellStyle3
        Me.Documento.HeaderText = "Documento"
        Me.Documento.Name = "Documento"
        Me.Documento.ReadOnly = True
        Me.Documento.Width = 105
        '
        'Valor
        '
        Me.Valor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.Valor.DefaultCellStyle = DataGridViewCellStyle4
        Me.Valor.HeaderText = "Valor"
        Me.Valor.Name = "Valor"
        Me.Valor.ReadOnly = True
        Me.Valor.Width = 66
        '
        'NumDeInst
        '
        Me.NumDeInst.HeaderText = "NumeroDeInstitucion"
        Me.NumDeInst.Name = "NumDeInst"
        Me.NumDeInst.ReadOnly = True
        Me.NumDeInst.Visible = False
        '
        'dgvPagos
        '
        Me.dgvPagos.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvPagos.AllowUserToAddRows = False
        Me.dgvPagos.AllowUserToDeleteRows = False
        Me.dgvPagos.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.PaleTurquoise
        Me.dgvPagos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvPagos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPagos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPagos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gAlmacen, Me.gCaja, Me.gOperacion, Me.gSecuencia, Me.gFechaProgramada, Me.gTotalAPagar, Me.gMonedaNacional, Me.gVales, Me.gMonedaExtranjera, Me.gTipoDeMoneda, Me.gTipoDeCambio, Me.gValorDeCambio, Me.gDocumentos, Me.gDocumentosInternos, Me.gTotalPagado, Me.gFacturado})
        Me.dgvPagos.Location = New System.Drawing.Point(3, 3)
        Me.dgvPagos.MultiSelect = False
        Me.dgvPagos.Name = "dgvPagos"
        Me.dgvPagos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPagos.Size = New System.Drawing.Size(808, 193)
        Me.dgvPagos.TabIndex = 22
        '
        'gAlmacen
        '
        Me.gAlmacen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.gAlmacen.HeaderText = "A."
        Me.gAlmacen.Name = "gAlmacen"
        Me.gAlmacen.ReadOnly = True
        Me.gAlmacen.Width = 46
        '
        'gCaja
        '
        Me.gCaja.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.gCaja.DefaultCellStyle = DataGridViewCellStyle6
        Me.gCaja.HeaderText = "C."
        Me.gCaja.Name = "gCaja"
        Me.gCaja.ReadOnly = True
        Me.gCaja.Width = 46
        '
        'gOperacion
        '
        Me.gOperacion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.gOperacion.DefaultCellStyle = DataGridViewCellStyle7
        Me.gOperacion.HeaderText = "O."
        Me.gOperacion.Name = "gOperacion"
        Me.gOperacion.ReadOnly = True
        Me.gOperacion.Width = 48
        '
        'gSecuencia
        '
        Me.gSecuencia.HeaderText = "S."
        Me.gSecuencia.Name = "gSecuencia"
        '
        'gFechaProgramada
        '
        Me.gFechaProgramada.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.gFechaProgramada.HeaderText = "Fec. Prog."
        Me.gFechaProgramada.Name = "gFechaProgramada"
        Me.gFechaProgramada.Width = 90
        '
        'gTotalAPagar
        '
        Me.gTotalAPagar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.gTotalAPagar.DefaultCellStyle = DataGridViewCellStyle8
        Me.gTotalAPagar.HeaderText = "Tot. a Pagar"
        Me.gTotalAPagar.Name = "gTotalAPagar"
        Me.gTotalAPagar.Width = 103
        '
        'gMonedaNacional
        '
        Me.gMonedaNacional.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.gMonedaNacional.DefaultCellStyle = DataGridViewCellStyle9
        Me.gMonedaNacional.HeaderText = "M.N."
        Me.gMonedaNacional.Name = "gMonedaNacional"
        Me.gMonedaNacional.ReadOnly = True
        Me.gMonedaNacional.Width = 62
        '
        'gVales
        '
        Me.gVales.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.gVales.DefaultCellStyle = DataGridViewCellStyle10
        Me.gVales.HeaderText = "Vales"
        Me.gVales.Name = "gVales"
        Me.gVales.Width = 68
        '
        'gMonedaExtranjera
        '
        Me.gMonedaExtranjera.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.gMonedaExtranjera.DefaultCellStyle = DataGridViewCellStyle11
        Me.gMonedaExtranjera.HeaderText = "M.E."
        Me.gMonedaExtranjera.Name = "gMonedaExtranjera"
        Me.gMonedaExtranjera.Width = 61
        '
        'gTipoDeMoneda
        '
        Me.gTipoDeMoneda.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.gTipoDeMoneda.HeaderText = "T. de M."
        Me.gTipoDeMoneda.Name = "gTipoDeMoneda"
        Me.gTipoDeMoneda.Width = 78
        '
        'gTipoDeCambio
        '
        Me.gTipoDeCambio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.gTipoDeCambio.DefaultCellStyle = DataGridViewCellStyle12
        Me.gTipoDeCambio.HeaderText = "T. de C."
        Me.gTipoDeCambio.Name = "gTipoDeCambio"
        Me.gTipoDeCambio.Width = 77
        '
        'gValorDeCambio
        '
        Me.gValorDeCambio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.gValorDeCambio.DefaultCellStyle = DataGridViewCellStyle13
        Me.gValorDeCambio.HeaderText = "Importe M.E."
        Me.gValorDeCambio.Name = "gValorDeCambio"
        Me.gValorDeCambio.Width = 103
        '
        'gDocumentos
        '
        Me.gDocumentos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.gDocumentos.DefaultCellStyle = DataGridViewCellStyle14
        Me.gDocumentos.HeaderText = "Documentos"
        Me.gDocumentos.Name = "gDocumentos"
        Me.gDocumentos.Width = 112
        '
        'gDocumentosInternos
        '
        Me.gDocumentosInternos.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = "0"
        Me.gDocumentosInternos.DefaultCellStyle = DataGridViewCellStyle15
        Me.gDocumentosInternos.HeaderText = "Documentos Int."
        Me.gDocumentosInternos.Name = "gDocumentosInternos"
        Me.gDocumentosInternos.Width = 123
        '
        'gTotalPagado
        '
        Me.gTotalPagado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = "0"
        Me.gTotalPagado.DefaultCellStyle = DataGridViewCellStyle16
        Me.gTotalPagado.HeaderText = "Total Pagado"
        Me.gTotalPagado.Name = "gTotalPagado"
        Me.gTotalPagado.Width = 108
        '
        'gFacturado
        '
        Me.gFacturado.HeaderText = "Facturado"
        Me.gFacturado.Name = "gFacturado"
        '
        'ucPagos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgvPagos)
        Me.Controls.Add(Me.dgvDocumentos)
        Me.Name = "ucPagos"
        Me.Size = New System.Drawing.Size(814, 377)
        CType(Me.dgvDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPagos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvDocumentos As System.Windows.Forms.DataGridView
    Friend WithEvents MetodoDePago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Institucion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Documento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumDeInst As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvPagos As System.Windows.Forms.DataGridView
    Friend WithEvents gAlmacen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gCaja As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gSecuencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gFechaProgramada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gTotalAPagar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gMonedaNacional As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gVales As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gMonedaExtranjera As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gTipoDeMoneda As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gTipoDeCambio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gValorDeCambio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gDocumentos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gDocumentosInternos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gTotalPagado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gFacturado As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
