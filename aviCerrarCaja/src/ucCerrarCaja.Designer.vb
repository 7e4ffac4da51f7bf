<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCerrarCaja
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
        Me.txtHoraDeCierre = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCaja = New System.Windows.Forms.TextBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAlmacen = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.txtFechaDeCierre = New System.Windows.Forms.TextBox()
        Me.dtpFechaDeOperacion = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'txtHoraDeCierre
        '
        Me.txtHoraDeCierre.Location = New System.Drawing.Point(227, 80)
        Me.txtHoraDeCierre.Name = "txtHoraDeCierre"
        Me.txtHoraDeCierre.ReadOnly = True
        Me.txtHoraDeCierre.Size = New System.Drawing.Size(59, 20)
        Me.txtHoraDeCierre.TabIndex = 17
        Me.txtHoraDeCierre.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Fecha y Hora de cierre"
        '
        'txtCaja
        '
        Me.txtCaja.Location = New System.Drawing.Point(55, 54)
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.ReadOnly = True
        Me.txtCaja.Size = New System.Drawing.Size(34, 20)
        Me.txtCaja.TabIndex = 14
        Me.txtCaja.TabStop = False
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(95, 54)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.ReadOnly = True
        Me.txtDescripcion.Size = New System.Drawing.Size(286, 20)
        Me.txtDescripcion.TabIndex = 15
        Me.txtDescripcion.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Caja"
        '
        'txtAlmacen
        '
        Me.txtAlmacen.Location = New System.Drawing.Point(55, 28)
        Me.txtAlmacen.Name = "txtAlmacen"
        Me.txtAlmacen.ReadOnly = True
        Me.txtAlmacen.Size = New System.Drawing.Size(326, 20)
        Me.txtAlmacen.TabIndex = 12
        Me.txtAlmacen.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Almacen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Fecha de operacion"
        '
        'btnCerrar
        '
        Me.btnCerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCerrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnCerrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCerrar.Location = New System.Drawing.Point(322, 79)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(62, 62)
        Me.btnCerrar.TabIndex = 18
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'txtFechaDeCierre
        '
        Me.txtFechaDeCierre.Location = New System.Drawing.Point(121, 80)
        Me.txtFechaDeCierre.Name = "txtFechaDeCierre"
        Me.txtFechaDeCierre.ReadOnly = True
        Me.txtFechaDeCierre.Size = New System.Drawing.Size(100, 20)
        Me.txtFechaDeCierre.TabIndex = 19
        Me.txtFechaDeCierre.TabStop = False
        '
        'dtpFechaDeOperacion
        '
        Me.dtpFechaDeOperacion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaDeOperacion.Location = New System.Drawing.Point(286, 3)
        Me.dtpFechaDeOperacion.Name = "dtpFechaDeOperacion"
        Me.dtpFechaDeOperacion.Size = New System.Drawing.Size(95, 20)
        Me.dtpFechaDeOperacion.TabIndex = 20
        '
        'ucCerrarCaja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dtpFechaDeOperacion)
        Me.Controls.Add(Me.txtFechaDeCierre)
        Me.Controls.Add(Me.btnCerrar)
        Me.Controls.Add(Me.txtHoraDeCierre)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCaja)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtAlmacen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ucCerrarCaja"
        Me.Size = New System.Drawing.Size(387, 144)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtHoraDeCierre As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAlmacen As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents txtFechaDeCierre As System.Windows.Forms.TextBox
    Friend WithEvents dtpFechaDeOperacion As System.Windows.Forms.DateTimePicker

End Class
