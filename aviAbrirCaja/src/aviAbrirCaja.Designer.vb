<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class aviAbrirCaja
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(aviAbrirCaja))
    Me.lblTitulo = New System.Windows.Forms.Label()
    Me.lblFecha = New System.Windows.Forms.Label()
    Me.timReloj = New System.Windows.Forms.Timer(Me.components)
    Me.lblHora = New System.Windows.Forms.Label()
    Me.btnAbrirCaja = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'lblTitulo
    '
    Me.lblTitulo.AutoSize = True
    Me.lblTitulo.Font = New System.Drawing.Font("Tahoma", 39.75!, System.Drawing.FontStyle.Bold)
    Me.lblTitulo.ForeColor = System.Drawing.Color.Red
    Me.lblTitulo.Location = New System.Drawing.Point(51, 236)
    Me.lblTitulo.Name = "lblTitulo"
    Me.lblTitulo.Size = New System.Drawing.Size(244, 59)
    Me.lblTitulo.TabIndex = 3
    Me.lblTitulo.Text = "MI TIENDA"
    '
    'lblFecha
    '
    Me.lblFecha.AutoSize = True
    Me.lblFecha.Font = New System.Drawing.Font("Bauhaus 93", 27.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblFecha.ForeColor = System.Drawing.Color.Red
    Me.lblFecha.Location = New System.Drawing.Point(-1, 14)
    Me.lblFecha.Name = "lblFecha"
    Me.lblFecha.Size = New System.Drawing.Size(437, 51)
    Me.lblFecha.TabIndex = 0
    Me.lblFecha.Text = "sabado, 1 de enero de 2000"
    '
    'timReloj
    '
    Me.timReloj.Enabled = True
    Me.timReloj.Interval = 900
    '
    'lblHora
    '
    Me.lblHora.AutoSize = True
    Me.lblHora.Font = New System.Drawing.Font("Gigi", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblHora.ForeColor = System.Drawing.Color.Red
    Me.lblHora.Location = New System.Drawing.Point(71, 81)
    Me.lblHora.Name = "lblHora"
    Me.lblHora.Size = New System.Drawing.Size(222, 52)
    Me.lblHora.TabIndex = 1
    Me.lblHora.Text = "12:00:00 am"
    '
    'btnAbrirCaja
    '
    Me.btnAbrirCaja.Image = Global.aviAbrirCaja.My.Resources.Resources.cash_register
    Me.btnAbrirCaja.Location = New System.Drawing.Point(105, 316)
    Me.btnAbrirCaja.Name = "btnAbrirCaja"
    Me.btnAbrirCaja.Size = New System.Drawing.Size(145, 72)
    Me.btnAbrirCaja.TabIndex = 2
    Me.btnAbrirCaja.UseVisualStyleBackColor = True
    '
    'aviAbrirCaja
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackColor = System.Drawing.Color.DarkGray
    Me.ClientSize = New System.Drawing.Size(432, 456)
    Me.Controls.Add(Me.btnAbrirCaja)
    Me.Controls.Add(Me.lblHora)
    Me.Controls.Add(Me.lblFecha)
    Me.Controls.Add(Me.lblTitulo)
    Me.DoubleBuffered = True
    Me.Font = New System.Drawing.Font("Lucida Calligraphy", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "aviAbrirCaja"
    Me.Padding = New System.Windows.Forms.Padding(9)
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Abrir Caja"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents lblTitulo As Label
  Friend WithEvents lblFecha As Label
  Friend WithEvents timReloj As Timer
  Friend WithEvents lblHora As Label
  Friend WithEvents btnAbrirCaja As Button
End Class
