<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSeleccionDeCotizacion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSeleccionDeCotizacion))
        Me.btnHoja = New System.Windows.Forms.Button()
        Me.txtRespuesta = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnTicket = New System.Windows.Forms.Button()
        Me.imgBELTAVEL = New System.Windows.Forms.PictureBox()
        Me.btnTraslado = New System.Windows.Forms.Button()
        Me.lblTraslado = New System.Windows.Forms.Label()
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHoja
        '
        Me.btnHoja.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHoja.Location = New System.Drawing.Point(247, 39)
        Me.btnHoja.Name = "btnHoja"
        Me.btnHoja.Size = New System.Drawing.Size(98, 35)
        Me.btnHoja.TabIndex = 3
        Me.btnHoja.Text = "&Hoja"
        Me.btnHoja.UseVisualStyleBackColor = True
        '
        'txtRespuesta
        '
        Me.txtRespuesta.BackColor = System.Drawing.Color.Yellow
        Me.txtRespuesta.Location = New System.Drawing.Point(330, 11)
        Me.txtRespuesta.Name = "txtRespuesta"
        Me.txtRespuesta.ReadOnly = True
        Me.txtRespuesta.Size = New System.Drawing.Size(15, 20)
        Me.txtRespuesta.TabIndex = 1
        Me.txtRespuesta.TabStop = False
        Me.txtRespuesta.Text = "0"
        Me.txtRespuesta.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(205, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Imprimir"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTicket
        '
        Me.btnTicket.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTicket.Location = New System.Drawing.Point(143, 39)
        Me.btnTicket.Name = "btnTicket"
        Me.btnTicket.Size = New System.Drawing.Size(98, 35)
        Me.btnTicket.TabIndex = 2
        Me.btnTicket.Text = "&Ticket"
        Me.btnTicket.UseVisualStyleBackColor = True
        '
        'imgBELTAVEL
        '
        Me.imgBELTAVEL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgBELTAVEL.Image = CType(resources.GetObject("imgBELTAVEL.Image"), System.Drawing.Image)
        Me.imgBELTAVEL.Location = New System.Drawing.Point(3, 3)
        Me.imgBELTAVEL.Name = "imgBELTAVEL"
        Me.imgBELTAVEL.Size = New System.Drawing.Size(134, 132)
        Me.imgBELTAVEL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgBELTAVEL.TabIndex = 42
        Me.imgBELTAVEL.TabStop = False
        '
        'btnTraslado
        '
        Me.btnTraslado.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTraslado.Location = New System.Drawing.Point(143, 80)
        Me.btnTraslado.Name = "btnTraslado"
        Me.btnTraslado.Size = New System.Drawing.Size(202, 35)
        Me.btnTraslado.TabIndex = 4
        Me.btnTraslado.Text = "T&raslado"
        Me.btnTraslado.UseVisualStyleBackColor = True
        '
        'lblTraslado
        '
        Me.lblTraslado.AutoSize = True
        Me.lblTraslado.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTraslado.Location = New System.Drawing.Point(141, 114)
        Me.lblTraslado.Name = "lblTraslado"
        Me.lblTraslado.Size = New System.Drawing.Size(207, 13)
        Me.lblTraslado.TabIndex = 5
        Me.lblTraslado.Text = "Se utilizará un timbre fiscal en esta opción."
        '
        'ucSeleccionDeCotizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnTraslado)
        Me.Controls.Add(Me.btnHoja)
        Me.Controls.Add(Me.txtRespuesta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnTicket)
        Me.Controls.Add(Me.imgBELTAVEL)
        Me.Controls.Add(Me.lblTraslado)
        Me.Name = "ucSeleccionDeCotizacion"
        Me.Size = New System.Drawing.Size(353, 138)
        CType(Me.imgBELTAVEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnHoja As System.Windows.Forms.Button
    Friend WithEvents txtRespuesta As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnTicket As System.Windows.Forms.Button
    Friend WithEvents imgBELTAVEL As System.Windows.Forms.PictureBox
    Friend WithEvents btnTraslado As System.Windows.Forms.Button
    Friend WithEvents lblTraslado As System.Windows.Forms.Label
End Class
