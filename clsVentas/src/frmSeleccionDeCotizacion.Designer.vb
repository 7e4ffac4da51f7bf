<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeleccionDeCotizacion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeleccionDeCotizacion))
        Me.UcSeleccionDeCotizacion1 = New valvoTra.ucSeleccionDeCotizacion()
        Me.SuspendLayout()
        '
        'UcSeleccionDeCotizacion1
        '
        Me.UcSeleccionDeCotizacion1.Location = New System.Drawing.Point(1, 1)
        Me.UcSeleccionDeCotizacion1.Name = "UcSeleccionDeCotizacion1"
        Me.UcSeleccionDeCotizacion1.Size = New System.Drawing.Size(353, 138)
        Me.UcSeleccionDeCotizacion1.TabIndex = 0
        '
        'frmSeleccionDeCotizacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 134)
        Me.Controls.Add(Me.UcSeleccionDeCotizacion1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSeleccionDeCotizacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selección de Cotización"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcSeleccionDeCotizacion1 As valvoTra.ucSeleccionDeCotizacion
End Class
