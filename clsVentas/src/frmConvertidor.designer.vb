<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConvertidor
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConvertidor))
        Me.tcConvertidores = New System.Windows.Forms.TabControl()
        Me.tpSV = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtLado3 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtLado2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtLado1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tpTC = New System.Windows.Forms.TabPage()
        Me.txtSegundos = New System.Windows.Forms.TextBox()
        Me.txtMinutos = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHoras = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpKLI = New System.Windows.Forms.TabPage()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUnidad = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPrecioXKL = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lblResultado = New System.Windows.Forms.Label()
        Me.txtSalir = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ConfiguraciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiKLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tcConvertidores.SuspendLayout()
        Me.tpSV.SuspendLayout()
        Me.tpTC.SuspendLayout()
        Me.tpKLI.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcConvertidores
        '
        Me.tcConvertidores.Controls.Add(Me.tpSV)
        Me.tcConvertidores.Controls.Add(Me.tpTC)
        Me.tcConvertidores.Controls.Add(Me.tpKLI)
        Me.tcConvertidores.Location = New System.Drawing.Point(4, 29)
        Me.tcConvertidores.Name = "tcConvertidores"
        Me.tcConvertidores.SelectedIndex = 0
        Me.tcConvertidores.Size = New System.Drawing.Size(353, 121)
        Me.tcConvertidores.TabIndex = 0
        '
        'tpSV
        '
        Me.tpSV.Controls.Add(Me.Label11)
        Me.tpSV.Controls.Add(Me.Label10)
        Me.tpSV.Controls.Add(Me.txtLado3)
        Me.tpSV.Controls.Add(Me.Label9)
        Me.tpSV.Controls.Add(Me.txtLado2)
        Me.tpSV.Controls.Add(Me.Label8)
        Me.tpSV.Controls.Add(Me.txtLado1)
        Me.tpSV.Controls.Add(Me.Label7)
        Me.tpSV.Location = New System.Drawing.Point(4, 25)
        Me.tpSV.Name = "tpSV"
        Me.tpSV.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSV.Size = New System.Drawing.Size(345, 92)
        Me.tpSV.TabIndex = 2
        Me.tpSV.Text = "Superficie/Volumen"
        Me.tpSV.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(224, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 17)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "x"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(106, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 17)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "x"
        '
        'txtLado3
        '
        Me.txtLado3.Font = New System.Drawing.Font("Calibri", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLado3.Location = New System.Drawing.Point(240, 35)
        Me.txtLado3.MaxLength = 6
        Me.txtLado3.Name = "txtLado3"
        Me.txtLado3.Size = New System.Drawing.Size(98, 40)
        Me.txtLado3.TabIndex = 2
        Me.txtLado3.Text = "0.000"
        Me.txtLado3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(268, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 17)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Lado"
        '
        'txtLado2
        '
        Me.txtLado2.Font = New System.Drawing.Font("Calibri", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLado2.Location = New System.Drawing.Point(123, 36)
        Me.txtLado2.MaxLength = 6
        Me.txtLado2.Name = "txtLado2"
        Me.txtLado2.Size = New System.Drawing.Size(98, 40)
        Me.txtLado2.TabIndex = 1
        Me.txtLado2.Text = "0.000"
        Me.txtLado2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(151, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 17)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Lado"
        '
        'txtLado1
        '
        Me.txtLado1.Font = New System.Drawing.Font("Calibri", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLado1.Location = New System.Drawing.Point(6, 35)
        Me.txtLado1.MaxLength = 6
        Me.txtLado1.Name = "txtLado1"
        Me.txtLado1.Size = New System.Drawing.Size(98, 40)
        Me.txtLado1.TabIndex = 0
        Me.txtLado1.Text = "0.000"
        Me.txtLado1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(34, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Lado"
        '
        'tpTC
        '
        Me.tpTC.Controls.Add(Me.txtSegundos)
        Me.tpTC.Controls.Add(Me.txtMinutos)
        Me.tpTC.Controls.Add(Me.Label3)
        Me.tpTC.Controls.Add(Me.Label2)
        Me.tpTC.Controls.Add(Me.txtHoras)
        Me.tpTC.Controls.Add(Me.Label1)
        Me.tpTC.Location = New System.Drawing.Point(4, 25)
        Me.tpTC.Name = "tpTC"
        Me.tpTC.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTC.Size = New System.Drawing.Size(345, 92)
        Me.tpTC.TabIndex = 0
        Me.tpTC.Text = "Tiempo -> Cantidad"
        Me.tpTC.UseVisualStyleBackColor = True
        '
        'txtSegundos
        '
        Me.txtSegundos.Font = New System.Drawing.Font("Calibri", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSegundos.Location = New System.Drawing.Point(128, 37)
        Me.txtSegundos.MaxLength = 2
        Me.txtSegundos.Name = "txtSegundos"
        Me.txtSegundos.Size = New System.Drawing.Size(55, 40)
        Me.txtSegundos.TabIndex = 5
        Me.txtSegundos.Text = "00"
        Me.txtSegundos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMinutos
        '
        Me.txtMinutos.Font = New System.Drawing.Font("Calibri", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinutos.Location = New System.Drawing.Point(67, 37)
        Me.txtMinutos.MaxLength = 2
        Me.txtMinutos.Name = "txtMinutos"
        Me.txtMinutos.Size = New System.Drawing.Size(55, 40)
        Me.txtMinutos.TabIndex = 3
        Me.txtMinutos.Text = "00"
        Me.txtMinutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(142, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "SS"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(81, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "MM"
        '
        'txtHoras
        '
        Me.txtHoras.Font = New System.Drawing.Font("Calibri", 16.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoras.Location = New System.Drawing.Point(6, 37)
        Me.txtHoras.MaxLength = 2
        Me.txtHoras.Name = "txtHoras"
        Me.txtHoras.Size = New System.Drawing.Size(55, 40)
        Me.txtHoras.TabIndex = 1
        Me.txtHoras.Text = "00"
        Me.txtHoras.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "HH"
        '
        'tpKLI
        '
        Me.tpKLI.Controls.Add(Me.txtPrecio)
        Me.tpKLI.Controls.Add(Me.Label6)
        Me.tpKLI.Controls.Add(Me.txtUnidad)
        Me.tpKLI.Controls.Add(Me.Label5)
        Me.tpKLI.Controls.Add(Me.txtPrecioXKL)
        Me.tpKLI.Controls.Add(Me.Label4)
        Me.tpKLI.Location = New System.Drawing.Point(4, 25)
        Me.tpKLI.Name = "tpKLI"
        Me.tpKLI.Size = New System.Drawing.Size(345, 92)
        Me.tpKLI.TabIndex = 1
        Me.tpKLI.Text = "Kilos/Litros -> Cantidad"
        Me.tpKLI.UseVisualStyleBackColor = True
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(214, 45)
        Me.txtPrecio.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(125, 22)
        Me.txtPrecio.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(214, 25)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 17)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Importe a comprar"
        '
        'txtUnidad
        '
        Me.txtUnidad.Enabled = False
        Me.txtUnidad.Location = New System.Drawing.Point(138, 45)
        Me.txtUnidad.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUnidad.Name = "txtUnidad"
        Me.txtUnidad.Size = New System.Drawing.Size(25, 22)
        Me.txtUnidad.TabIndex = 5
        Me.txtUnidad.TabStop = False
        Me.txtUnidad.Text = "1"
        Me.txtUnidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(127, 25)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Unidad"
        '
        'txtPrecioXKL
        '
        Me.txtPrecioXKL.Location = New System.Drawing.Point(5, 45)
        Me.txtPrecioXKL.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrecioXKL.Name = "txtPrecioXKL"
        Me.txtPrecioXKL.Size = New System.Drawing.Size(125, 22)
        Me.txtPrecioXKL.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 25)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Precio x Kilo/Litro"
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(252, 152)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(101, 42)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'lblResultado
        '
        Me.lblResultado.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblResultado.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultado.ForeColor = System.Drawing.Color.Blue
        Me.lblResultado.Location = New System.Drawing.Point(4, 153)
        Me.lblResultado.Name = "lblResultado"
        Me.lblResultado.Size = New System.Drawing.Size(242, 41)
        Me.lblResultado.TabIndex = 1
        Me.lblResultado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSalir
        '
        Me.txtSalir.BackColor = System.Drawing.Color.Yellow
        Me.txtSalir.Enabled = False
        Me.txtSalir.Location = New System.Drawing.Point(252, 172)
        Me.txtSalir.Name = "txtSalir"
        Me.txtSalir.Size = New System.Drawing.Size(16, 22)
        Me.txtSalir.TabIndex = 7
        Me.txtSalir.TabStop = False
        Me.txtSalir.Text = "S"
        Me.txtSalir.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraciónToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(358, 28)
        Me.MenuStrip1.TabIndex = 8
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ConfiguraciónToolStripMenuItem
        '
        Me.ConfiguraciónToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSV, Me.tsmiTC, Me.tsmiKLI})
        Me.ConfiguraciónToolStripMenuItem.Name = "ConfiguraciónToolStripMenuItem"
        Me.ConfiguraciónToolStripMenuItem.Size = New System.Drawing.Size(114, 24)
        Me.ConfiguraciónToolStripMenuItem.Text = "Configuración"
        '
        'tsmiSV
        '
        Me.tsmiSV.CheckOnClick = True
        Me.tsmiSV.Name = "tsmiSV"
        Me.tsmiSV.Size = New System.Drawing.Size(221, 24)
        Me.tsmiSV.Text = "Superficie/Volumen"
        '
        'tsmiTC
        '
        Me.tsmiTC.CheckOnClick = True
        Me.tsmiTC.Name = "tsmiTC"
        Me.tsmiTC.Size = New System.Drawing.Size(221, 24)
        Me.tsmiTC.Text = "Tiempo a Cantidad"
        '
        'tsmiKLI
        '
        Me.tsmiKLI.CheckOnClick = True
        Me.tsmiKLI.Name = "tsmiKLI"
        Me.tsmiKLI.Size = New System.Drawing.Size(221, 24)
        Me.tsmiKLI.Text = "Kilos/Litros a importe"
        '
        'frmConvertidor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(358, 200)
        Me.Controls.Add(Me.txtSalir)
        Me.Controls.Add(Me.lblResultado)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tcConvertidores)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConvertidor"
        Me.Text = "Convertidor"
        Me.tcConvertidores.ResumeLayout(False)
        Me.tpSV.ResumeLayout(False)
        Me.tpSV.PerformLayout()
        Me.tpTC.ResumeLayout(False)
        Me.tpTC.PerformLayout()
        Me.tpKLI.ResumeLayout(False)
        Me.tpKLI.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tcConvertidores As System.Windows.Forms.TabControl
    Friend WithEvents tpTC As System.Windows.Forms.TabPage
    Friend WithEvents txtSegundos As System.Windows.Forms.TextBox
    Friend WithEvents txtMinutos As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHoras As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lblResultado As System.Windows.Forms.Label
    Friend WithEvents txtSalir As System.Windows.Forms.TextBox
    Friend WithEvents tpKLI As System.Windows.Forms.TabPage
    Friend WithEvents txtPrecioXKL As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUnidad As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tpSV As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLado3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtLado2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtLado1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ConfiguraciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiKLI As System.Windows.Forms.ToolStripMenuItem
End Class
