<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImprimirFacturaDirecta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImprimirFacturaDirecta))
        Me.UcFacturaDirecta1 = New valvoTra.ucFacturaDirecta()
        Me.SuspendLayout()
        '
        'UcFacturaDirecta1
        '
        Me.UcFacturaDirecta1.Location = New System.Drawing.Point(0, -1)
        Me.UcFacturaDirecta1.Name = "UcFacturaDirecta1"
        Me.UcFacturaDirecta1.Respuesta = 0
        Me.UcFacturaDirecta1.Size = New System.Drawing.Size(341, 139)
        Me.UcFacturaDirecta1.TabIndex = 0
        '
        'frmImprimirFacturaDirecta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(342, 137)
        Me.ControlBox = False
        Me.Controls.Add(Me.UcFacturaDirecta1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImprimirFacturaDirecta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Imprimir Factura Directa"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcFacturaDirecta1 As valvoTra.ucFacturaDirecta
End Class
