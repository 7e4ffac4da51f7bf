<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAbrirCaja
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
    Me.txtFechaDeOperacion = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtAlmacen = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.txtDescripcion = New System.Windows.Forms.TextBox()
    Me.txtCaja = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.txtHoraDeApertura = New System.Windows.Forms.TextBox()
    Me.txtEfectivoAlIniciarElDia = New System.Windows.Forms.TextBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.txtIncremento6 = New System.Windows.Forms.TextBox()
    Me.txtHoraIncremento6 = New System.Windows.Forms.TextBox()
    Me.txtIncremento5 = New System.Windows.Forms.TextBox()
    Me.txtHoraIncremento5 = New System.Windows.Forms.TextBox()
    Me.txtIncremento4 = New System.Windows.Forms.TextBox()
    Me.txtHoraIncremento4 = New System.Windows.Forms.TextBox()
    Me.txtIncremento3 = New System.Windows.Forms.TextBox()
    Me.txtHoraIncremento3 = New System.Windows.Forms.TextBox()
    Me.txtIncremento2 = New System.Windows.Forms.TextBox()
    Me.txtHoraIncremento2 = New System.Windows.Forms.TextBox()
    Me.txtIncremento1 = New System.Windows.Forms.TextBox()
    Me.txtHoraIncremento1 = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtTotalDeEfectivo = New System.Windows.Forms.TextBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.btnModificar = New System.Windows.Forms.Button()
    Me.btnAbrir = New System.Windows.Forms.Button()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(8, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(102, 13)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Fecha de operacion"
    '
    'txtFechaDeOperacion
    '
    Me.txtFechaDeOperacion.Location = New System.Drawing.Point(286, 7)
    Me.txtFechaDeOperacion.Name = "txtFechaDeOperacion"
    Me.txtFechaDeOperacion.ReadOnly = True
    Me.txtFechaDeOperacion.Size = New System.Drawing.Size(100, 20)
    Me.txtFechaDeOperacion.TabIndex = 1
    Me.txtFechaDeOperacion.TabStop = False
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(8, 32)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(48, 13)
    Me.Label2.TabIndex = 2
    Me.Label2.Text = "Almacen"
    '
    'txtAlmacen
    '
    Me.txtAlmacen.Location = New System.Drawing.Point(60, 29)
    Me.txtAlmacen.Name = "txtAlmacen"
    Me.txtAlmacen.ReadOnly = True
    Me.txtAlmacen.Size = New System.Drawing.Size(326, 20)
    Me.txtAlmacen.TabIndex = 3
    Me.txtAlmacen.TabStop = False
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(8, 58)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(28, 13)
    Me.Label3.TabIndex = 4
    Me.Label3.Text = "Caja"
    '
    'txtDescripcion
    '
    Me.txtDescripcion.Location = New System.Drawing.Point(100, 55)
    Me.txtDescripcion.Name = "txtDescripcion"
    Me.txtDescripcion.ReadOnly = True
    Me.txtDescripcion.Size = New System.Drawing.Size(286, 20)
    Me.txtDescripcion.TabIndex = 6
    Me.txtDescripcion.TabStop = False
    '
    'txtCaja
    '
    Me.txtCaja.Location = New System.Drawing.Point(60, 55)
    Me.txtCaja.Name = "txtCaja"
    Me.txtCaja.ReadOnly = True
    Me.txtCaja.Size = New System.Drawing.Size(34, 20)
    Me.txtCaja.TabIndex = 5
    Me.txtCaja.TabStop = False
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(8, 84)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(87, 13)
    Me.Label4.TabIndex = 7
    Me.Label4.Text = "Hora de apertura"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(166, 84)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(115, 13)
    Me.Label5.TabIndex = 9
    Me.Label5.Text = "Efectivo al iniciar el dia"
    '
    'txtHoraDeApertura
    '
    Me.txtHoraDeApertura.Location = New System.Drawing.Point(101, 81)
    Me.txtHoraDeApertura.Name = "txtHoraDeApertura"
    Me.txtHoraDeApertura.ReadOnly = True
    Me.txtHoraDeApertura.Size = New System.Drawing.Size(59, 20)
    Me.txtHoraDeApertura.TabIndex = 8
    Me.txtHoraDeApertura.TabStop = False
    '
    'txtEfectivoAlIniciarElDia
    '
    Me.txtEfectivoAlIniciarElDia.Location = New System.Drawing.Point(286, 81)
    Me.txtEfectivoAlIniciarElDia.Name = "txtEfectivoAlIniciarElDia"
    Me.txtEfectivoAlIniciarElDia.Size = New System.Drawing.Size(100, 20)
    Me.txtEfectivoAlIniciarElDia.TabIndex = 10
    Me.txtEfectivoAlIniciarElDia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.txtIncremento6)
    Me.GroupBox1.Controls.Add(Me.txtHoraIncremento6)
    Me.GroupBox1.Controls.Add(Me.txtIncremento5)
    Me.GroupBox1.Controls.Add(Me.txtHoraIncremento5)
    Me.GroupBox1.Controls.Add(Me.txtIncremento4)
    Me.GroupBox1.Controls.Add(Me.txtHoraIncremento4)
    Me.GroupBox1.Controls.Add(Me.txtIncremento3)
    Me.GroupBox1.Controls.Add(Me.txtHoraIncremento3)
    Me.GroupBox1.Controls.Add(Me.txtIncremento2)
    Me.GroupBox1.Controls.Add(Me.txtHoraIncremento2)
    Me.GroupBox1.Controls.Add(Me.txtIncremento1)
    Me.GroupBox1.Controls.Add(Me.txtHoraIncremento1)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Location = New System.Drawing.Point(9, 108)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(377, 185)
    Me.GroupBox1.TabIndex = 11
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Incrementos"
    '
    'txtIncremento6
    '
    Me.txtIncremento6.Location = New System.Drawing.Point(271, 155)
    Me.txtIncremento6.Name = "txtIncremento6"
    Me.txtIncremento6.Size = New System.Drawing.Size(100, 20)
    Me.txtIncremento6.TabIndex = 13
    Me.txtIncremento6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtHoraIncremento6
    '
    Me.txtHoraIncremento6.Location = New System.Drawing.Point(42, 155)
    Me.txtHoraIncremento6.Name = "txtHoraIncremento6"
    Me.txtHoraIncremento6.ReadOnly = True
    Me.txtHoraIncremento6.Size = New System.Drawing.Size(59, 20)
    Me.txtHoraIncremento6.TabIndex = 12
    Me.txtHoraIncremento6.TabStop = False
    '
    'txtIncremento5
    '
    Me.txtIncremento5.Location = New System.Drawing.Point(271, 129)
    Me.txtIncremento5.Name = "txtIncremento5"
    Me.txtIncremento5.Size = New System.Drawing.Size(100, 20)
    Me.txtIncremento5.TabIndex = 11
    Me.txtIncremento5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtHoraIncremento5
    '
    Me.txtHoraIncremento5.Location = New System.Drawing.Point(42, 129)
    Me.txtHoraIncremento5.Name = "txtHoraIncremento5"
    Me.txtHoraIncremento5.ReadOnly = True
    Me.txtHoraIncremento5.Size = New System.Drawing.Size(59, 20)
    Me.txtHoraIncremento5.TabIndex = 10
    Me.txtHoraIncremento5.TabStop = False
    '
    'txtIncremento4
    '
    Me.txtIncremento4.Location = New System.Drawing.Point(271, 103)
    Me.txtIncremento4.Name = "txtIncremento4"
    Me.txtIncremento4.Size = New System.Drawing.Size(100, 20)
    Me.txtIncremento4.TabIndex = 9
    Me.txtIncremento4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtHoraIncremento4
    '
    Me.txtHoraIncremento4.Location = New System.Drawing.Point(42, 103)
    Me.txtHoraIncremento4.Name = "txtHoraIncremento4"
    Me.txtHoraIncremento4.ReadOnly = True
    Me.txtHoraIncremento4.Size = New System.Drawing.Size(59, 20)
    Me.txtHoraIncremento4.TabIndex = 8
    Me.txtHoraIncremento4.TabStop = False
    '
    'txtIncremento3
    '
    Me.txtIncremento3.Location = New System.Drawing.Point(271, 77)
    Me.txtIncremento3.Name = "txtIncremento3"
    Me.txtIncremento3.Size = New System.Drawing.Size(100, 20)
    Me.txtIncremento3.TabIndex = 7
    Me.txtIncremento3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtHoraIncremento3
    '
    Me.txtHoraIncremento3.Location = New System.Drawing.Point(42, 77)
    Me.txtHoraIncremento3.Name = "txtHoraIncremento3"
    Me.txtHoraIncremento3.ReadOnly = True
    Me.txtHoraIncremento3.Size = New System.Drawing.Size(59, 20)
    Me.txtHoraIncremento3.TabIndex = 6
    Me.txtHoraIncremento3.TabStop = False
    '
    'txtIncremento2
    '
    Me.txtIncremento2.Location = New System.Drawing.Point(271, 51)
    Me.txtIncremento2.Name = "txtIncremento2"
    Me.txtIncremento2.Size = New System.Drawing.Size(100, 20)
    Me.txtIncremento2.TabIndex = 5
    Me.txtIncremento2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtHoraIncremento2
    '
    Me.txtHoraIncremento2.Location = New System.Drawing.Point(42, 51)
    Me.txtHoraIncremento2.Name = "txtHoraIncremento2"
    Me.txtHoraIncremento2.ReadOnly = True
    Me.txtHoraIncremento2.Size = New System.Drawing.Size(59, 20)
    Me.txtHoraIncremento2.TabIndex = 4
    Me.txtHoraIncremento2.TabStop = False
    '
    'txtIncremento1
    '
    Me.txtIncremento1.Location = New System.Drawing.Point(271, 25)
    Me.txtIncremento1.Name = "txtIncremento1"
    Me.txtIncremento1.Size = New System.Drawing.Size(100, 20)
    Me.txtIncremento1.TabIndex = 3
    Me.txtIncremento1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtHoraIncremento1
    '
    Me.txtHoraIncremento1.Location = New System.Drawing.Point(42, 25)
    Me.txtHoraIncremento1.Name = "txtHoraIncremento1"
    Me.txtHoraIncremento1.ReadOnly = True
    Me.txtHoraIncremento1.Size = New System.Drawing.Size(59, 20)
    Me.txtHoraIncremento1.TabIndex = 1
    Me.txtHoraIncremento1.TabStop = False
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(205, 28)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(60, 13)
    Me.Label7.TabIndex = 2
    Me.Label7.Text = "Incremento"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(6, 28)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(30, 13)
    Me.Label6.TabIndex = 0
    Me.Label6.Text = "Hora"
    '
    'txtTotalDeEfectivo
    '
    Me.txtTotalDeEfectivo.Location = New System.Drawing.Point(280, 299)
    Me.txtTotalDeEfectivo.Name = "txtTotalDeEfectivo"
    Me.txtTotalDeEfectivo.ReadOnly = True
    Me.txtTotalDeEfectivo.Size = New System.Drawing.Size(100, 20)
    Me.txtTotalDeEfectivo.TabIndex = 13
    Me.txtTotalDeEfectivo.TabStop = False
    Me.txtTotalDeEfectivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New System.Drawing.Point(187, 302)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(87, 13)
    Me.Label8.TabIndex = 12
    Me.Label8.Text = "Total de efectivo"
    '
    'btnModificar
    '
    Me.btnModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
    Me.btnModificar.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnModificar.Location = New System.Drawing.Point(318, 325)
    Me.btnModificar.Name = "btnModificar"
    Me.btnModificar.Size = New System.Drawing.Size(62, 62)
    Me.btnModificar.TabIndex = 15
    Me.btnModificar.Text = "Modificar"
    Me.btnModificar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnModificar.UseVisualStyleBackColor = True
    '
    'btnAbrir
    '
    Me.btnAbrir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAbrir.BackColor = System.Drawing.SystemColors.Control
    Me.btnAbrir.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btnAbrir.Location = New System.Drawing.Point(257, 325)
    Me.btnAbrir.Name = "btnAbrir"
    Me.btnAbrir.Size = New System.Drawing.Size(62, 62)
    Me.btnAbrir.TabIndex = 14
    Me.btnAbrir.Text = "Abrir"
    Me.btnAbrir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnAbrir.UseVisualStyleBackColor = True
    '
    'ucAbrirCaja
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.btnModificar)
    Me.Controls.Add(Me.btnAbrir)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.txtTotalDeEfectivo)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.txtEfectivoAlIniciarElDia)
    Me.Controls.Add(Me.txtHoraDeApertura)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.txtCaja)
    Me.Controls.Add(Me.txtDescripcion)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.txtAlmacen)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtFechaDeOperacion)
    Me.Controls.Add(Me.Label1)
    Me.Name = "ucAbrirCaja"
    Me.Size = New System.Drawing.Size(389, 397)
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtFechaDeOperacion As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtAlmacen As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
  Friend WithEvents txtCaja As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents txtHoraDeApertura As System.Windows.Forms.TextBox
  Friend WithEvents txtEfectivoAlIniciarElDia As System.Windows.Forms.TextBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents txtIncremento6 As System.Windows.Forms.TextBox
  Friend WithEvents txtHoraIncremento6 As System.Windows.Forms.TextBox
  Friend WithEvents txtIncremento5 As System.Windows.Forms.TextBox
  Friend WithEvents txtHoraIncremento5 As System.Windows.Forms.TextBox
  Friend WithEvents txtIncremento4 As System.Windows.Forms.TextBox
  Friend WithEvents txtHoraIncremento4 As System.Windows.Forms.TextBox
  Friend WithEvents txtIncremento3 As System.Windows.Forms.TextBox
  Friend WithEvents txtHoraIncremento3 As System.Windows.Forms.TextBox
  Friend WithEvents txtIncremento2 As System.Windows.Forms.TextBox
  Friend WithEvents txtHoraIncremento2 As System.Windows.Forms.TextBox
  Friend WithEvents txtIncremento1 As System.Windows.Forms.TextBox
  Friend WithEvents txtHoraIncremento1 As System.Windows.Forms.TextBox
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents txtTotalDeEfectivo As System.Windows.Forms.TextBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents btnModificar As System.Windows.Forms.Button
  Friend WithEvents btnAbrir As System.Windows.Forms.Button
End Class
