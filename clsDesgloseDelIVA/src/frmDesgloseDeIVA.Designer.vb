<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesgloseDeIVA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDesgloseDeIVA))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPrecioDeVenta = New System.Windows.Forms.TextBox()
        Me.txtPorcentajeDeIVA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPrecioDesglosado = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtIVA = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.txtSalir = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Precio de venta"
        '
        'txtPrecioDeVenta
        '
        Me.txtPrecioDeVenta.Location = New System.Drawing.Point(13, 27)
        Me.txtPrecioDeVenta.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrecioDeVenta.Name = "txtPrecioDeVenta"
        Me.txtPrecioDeVenta.Size = New System.Drawing.Size(125, 22)
        Me.txtPrecioDeVenta.TabIndex = 1
        '
        'txtPorcentajeDeIVA
        '
        Me.txtPorcentajeDeIVA.Location = New System.Drawing.Point(156, 27)
        Me.txtPorcentajeDeIVA.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPorcentajeDeIVA.Name = "txtPorcentajeDeIVA"
        Me.txtPorcentajeDeIVA.Size = New System.Drawing.Size(125, 22)
        Me.txtPorcentajeDeIVA.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(188, 5)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "% de IVA"
        '
        'txtPrecioDesglosado
        '
        Me.txtPrecioDesglosado.Location = New System.Drawing.Point(12, 94)
        Me.txtPrecioDesglosado.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPrecioDesglosado.Name = "txtPrecioDesglosado"
        Me.txtPrecioDesglosado.ReadOnly = True
        Me.txtPrecioDesglosado.Size = New System.Drawing.Size(125, 22)
        Me.txtPrecioDesglosado.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 71)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Precio desglosado"
        '
        'txtIVA
        '
        Me.txtIVA.Location = New System.Drawing.Point(156, 94)
        Me.txtIVA.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.ReadOnly = True
        Me.txtIVA.Size = New System.Drawing.Size(125, 22)
        Me.txtIVA.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(197, 71)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "I.V.A."
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(156, 124)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(125, 29)
        Me.btnAceptar.TabIndex = 8
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'txtSalir
        '
        Me.txtSalir.BackColor = System.Drawing.Color.Yellow
        Me.txtSalir.Location = New System.Drawing.Point(12, 133)
        Me.txtSalir.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSalir.Name = "txtSalir"
        Me.txtSalir.Size = New System.Drawing.Size(25, 22)
        Me.txtSalir.TabIndex = 17
        Me.txtSalir.Text = "S"
        Me.txtSalir.Visible = False
        '
        'frmDesgloseDeIVA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(288, 159)
        Me.Controls.Add(Me.txtSalir)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPrecioDesglosado)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPorcentajeDeIVA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPrecioDeVenta)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDesgloseDeIVA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Desglose De IVA"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPrecioDeVenta As System.Windows.Forms.TextBox
    Friend WithEvents txtPorcentajeDeIVA As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPrecioDesglosado As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtIVA As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents txtSalir As System.Windows.Forms.TextBox

End Class
