<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCXPDiaria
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCXPDiaria))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnBuscar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSXCF = New System.Windows.Forms.TextBox()
        Me.txtSXCH = New System.Windows.Forms.TextBox()
        Me.txtSXCR = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpFechaActual = New System.Windows.Forms.DateTimePicker()
        Me.dgvMatrizCXP = New System.Windows.Forms.DataGridView()
        CType(Me.dgvMatrizCXP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBuscar
        '
        Me.btnBuscar.Image = CType(resources.GetObject("btnBuscar.Image"), System.Drawing.Image)
        Me.btnBuscar.Location = New System.Drawing.Point(195, 4)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(30, 22)
        Me.btnBuscar.TabIndex = 14
        Me.btnBuscar.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(420, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Saldo por cobrar a futuro"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(257, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Saldo por cobrar hoy"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(96, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Saldo por cobrar retrasado"
        '
        'txtSXCF
        '
        Me.txtSXCF.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtSXCF.Location = New System.Drawing.Point(423, 69)
        Me.txtSXCF.Name = "txtSXCF"
        Me.txtSXCF.Size = New System.Drawing.Size(129, 20)
        Me.txtSXCF.TabIndex = 22
        '
        'txtSXCH
        '
        Me.txtSXCH.Location = New System.Drawing.Point(260, 69)
        Me.txtSXCH.Name = "txtSXCH"
        Me.txtSXCH.Size = New System.Drawing.Size(129, 20)
        Me.txtSXCH.TabIndex = 20
        '
        'txtSXCR
        '
        Me.txtSXCR.BackColor = System.Drawing.SystemColors.Info
        Me.txtSXCR.Location = New System.Drawing.Point(99, 69)
        Me.txtSXCR.Name = "txtSXCR"
        Me.txtSXCR.Size = New System.Drawing.Size(129, 20)
        Me.txtSXCR.TabIndex = 18
        '
        'txtNombre
        '
        Me.txtNombre.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(98, 29)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(488, 20)
        Me.txtNombre.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Filtrar por nombre"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Fecha Actual"
        '
        'dtpFechaActual
        '
        Me.dtpFechaActual.CustomFormat = "yyyy/MM/dd"
        Me.dtpFechaActual.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFechaActual.Location = New System.Drawing.Point(98, 5)
        Me.dtpFechaActual.Name = "dtpFechaActual"
        Me.dtpFechaActual.Size = New System.Drawing.Size(96, 20)
        Me.dtpFechaActual.TabIndex = 13
        '
        'dgvMatrizCXP
        '
        Me.dgvMatrizCXP.AllowUserToAddRows = False
        Me.dgvMatrizCXP.AllowUserToDeleteRows = False
        Me.dgvMatrizCXP.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvMatrizCXP.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMatrizCXP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvMatrizCXP.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMatrizCXP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvMatrizCXP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMatrizCXP.Location = New System.Drawing.Point(3, 95)
        Me.dgvMatrizCXP.Name = "dgvMatrizCXP"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMatrizCXP.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvMatrizCXP.Size = New System.Drawing.Size(705, 416)
        Me.dgvMatrizCXP.TabIndex = 23
        '
        'ucCXPDiaria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnBuscar)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSXCF)
        Me.Controls.Add(Me.txtSXCH)
        Me.Controls.Add(Me.txtSXCR)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpFechaActual)
        Me.Controls.Add(Me.dgvMatrizCXP)
        Me.Name = "ucCXPDiaria"
        Me.Size = New System.Drawing.Size(711, 514)
        CType(Me.dgvMatrizCXP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSXCF As System.Windows.Forms.TextBox
    Friend WithEvents txtSXCH As System.Windows.Forms.TextBox
    Friend WithEvents txtSXCR As System.Windows.Forms.TextBox
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaActual As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgvMatrizCXP As System.Windows.Forms.DataGridView
End Class
