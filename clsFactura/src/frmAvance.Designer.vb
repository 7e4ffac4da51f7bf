<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAvance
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
        Me.lblTimbresDisponibles = New System.Windows.Forms.Label()
        Me.lblRecopilandoInformacion = New System.Windows.Forms.Label()
        Me.lblArmandoFactura = New System.Windows.Forms.Label()
        Me.lblGenerandoXML = New System.Windows.Forms.Label()
        Me.lblSellandoFactura = New System.Windows.Forms.Label()
        Me.lblTimbrandoFactura = New System.Windows.Forms.Label()
        Me.lblGrabandoInformacion = New System.Windows.Forms.Label()
        Me.lblGenerandoImpresion = New System.Windows.Forms.Label()
        Me.lblDisponibles = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTimbresDisponibles
        '
        Me.lblTimbresDisponibles.AutoSize = True
        Me.lblTimbresDisponibles.Enabled = False
        Me.lblTimbresDisponibles.Location = New System.Drawing.Point(12, 12)
        Me.lblTimbresDisponibles.Name = "lblTimbresDisponibles"
        Me.lblTimbresDisponibles.Size = New System.Drawing.Size(200, 13)
        Me.lblTimbresDisponibles.TabIndex = 0
        Me.lblTimbresDisponibles.Tag = "Revisando el paquete de timbres"
        Me.lblTimbresDisponibles.Text = "Revisando el paquete de timbres"
        '
        'lblRecopilandoInformacion
        '
        Me.lblRecopilandoInformacion.AutoSize = True
        Me.lblRecopilandoInformacion.Enabled = False
        Me.lblRecopilandoInformacion.Location = New System.Drawing.Point(12, 34)
        Me.lblRecopilandoInformacion.Name = "lblRecopilandoInformacion"
        Me.lblRecopilandoInformacion.Size = New System.Drawing.Size(200, 13)
        Me.lblRecopilandoInformacion.TabIndex = 1
        Me.lblRecopilandoInformacion.Tag = "Recopilando la información"
        Me.lblRecopilandoInformacion.Text = "Recopilando la información"
        '
        'lblArmandoFactura
        '
        Me.lblArmandoFactura.AutoSize = True
        Me.lblArmandoFactura.Enabled = False
        Me.lblArmandoFactura.Location = New System.Drawing.Point(12, 56)
        Me.lblArmandoFactura.Name = "lblArmandoFactura"
        Me.lblArmandoFactura.Size = New System.Drawing.Size(200, 13)
        Me.lblArmandoFactura.TabIndex = 2
        Me.lblArmandoFactura.Tag = "Armando el comprobante"
        Me.lblArmandoFactura.Text = "Armando el comprobante"
        '
        'lblGenerandoXML
        '
        Me.lblGenerandoXML.AutoSize = True
        Me.lblGenerandoXML.Enabled = False
        Me.lblGenerandoXML.Location = New System.Drawing.Point(12, 78)
        Me.lblGenerandoXML.Name = "lblGenerandoXML"
        Me.lblGenerandoXML.Size = New System.Drawing.Size(200, 13)
        Me.lblGenerandoXML.TabIndex = 3
        Me.lblGenerandoXML.Tag = "Generando el archivo XML"
        Me.lblGenerandoXML.Text = "Generando el archivo XML"
        '
        'lblSellandoFactura
        '
        Me.lblSellandoFactura.AutoSize = True
        Me.lblSellandoFactura.Enabled = False
        Me.lblSellandoFactura.Location = New System.Drawing.Point(12, 100)
        Me.lblSellandoFactura.Name = "lblSellandoFactura"
        Me.lblSellandoFactura.Size = New System.Drawing.Size(200, 13)
        Me.lblSellandoFactura.TabIndex = 4
        Me.lblSellandoFactura.Tag = "Sellando el comprobante"
        Me.lblSellandoFactura.Text = "Sellando el comprobante"
        '
        'lblTimbrandoFactura
        '
        Me.lblTimbrandoFactura.AutoSize = True
        Me.lblTimbrandoFactura.Enabled = False
        Me.lblTimbrandoFactura.Location = New System.Drawing.Point(12, 122)
        Me.lblTimbrandoFactura.Name = "lblTimbrandoFactura"
        Me.lblTimbrandoFactura.Size = New System.Drawing.Size(200, 13)
        Me.lblTimbrandoFactura.TabIndex = 5
        Me.lblTimbrandoFactura.Tag = "Timbrando el comprobante"
        Me.lblTimbrandoFactura.Text = "Timbrando el comprobante"
        '
        'lblGrabandoInformacion
        '
        Me.lblGrabandoInformacion.AutoSize = True
        Me.lblGrabandoInformacion.Enabled = False
        Me.lblGrabandoInformacion.Location = New System.Drawing.Point(12, 144)
        Me.lblGrabandoInformacion.Name = "lblGrabandoInformacion"
        Me.lblGrabandoInformacion.Size = New System.Drawing.Size(200, 13)
        Me.lblGrabandoInformacion.TabIndex = 6
        Me.lblGrabandoInformacion.Tag = "Grabando la información"
        Me.lblGrabandoInformacion.Text = "Grabando la información"
        '
        'lblGenerandoImpresion
        '
        Me.lblGenerandoImpresion.AutoSize = True
        Me.lblGenerandoImpresion.Enabled = False
        Me.lblGenerandoImpresion.Location = New System.Drawing.Point(12, 166)
        Me.lblGenerandoImpresion.Name = "lblGenerandoImpresion"
        Me.lblGenerandoImpresion.Size = New System.Drawing.Size(200, 13)
        Me.lblGenerandoImpresion.TabIndex = 7
        Me.lblGenerandoImpresion.Tag = "Generando la impresión"
        Me.lblGenerandoImpresion.Text = "Generando la impresión"
        '
        'lblDisponibles
        '
        Me.lblDisponibles.AutoSize = True
        Me.lblDisponibles.Location = New System.Drawing.Point(12, 188)
        Me.lblDisponibles.Name = "lblDisponibles"
        Me.lblDisponibles.Size = New System.Drawing.Size(200, 13)
        Me.lblDisponibles.TabIndex = 8
        Me.lblDisponibles.Text = ""
        '
        'frmAvance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 226)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDisponibles)
        Me.Controls.Add(Me.lblGenerandoImpresion)
        Me.Controls.Add(Me.lblGrabandoInformacion)
        Me.Controls.Add(Me.lblTimbrandoFactura)
        Me.Controls.Add(Me.lblSellandoFactura)
        Me.Controls.Add(Me.lblGenerandoXML)
        Me.Controls.Add(Me.lblArmandoFactura)
        Me.Controls.Add(Me.lblRecopilandoInformacion)
        Me.Controls.Add(Me.lblTimbresDisponibles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmAvance"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generando el comprobante fiscal"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTimbresDisponibles As System.Windows.Forms.Label
    Friend WithEvents lblRecopilandoInformacion As System.Windows.Forms.Label
    Friend WithEvents lblArmandoFactura As System.Windows.Forms.Label
    Friend WithEvents lblGenerandoXML As System.Windows.Forms.Label
    Friend WithEvents lblSellandoFactura As System.Windows.Forms.Label
    Friend WithEvents lblTimbrandoFactura As System.Windows.Forms.Label
    Friend WithEvents lblGrabandoInformacion As System.Windows.Forms.Label
    Friend WithEvents lblGenerandoImpresion As System.Windows.Forms.Label
    Friend WithEvents lblDisponibles As System.Windows.Forms.Label
End Class
