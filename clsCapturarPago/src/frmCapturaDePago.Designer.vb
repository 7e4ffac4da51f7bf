<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapturaDePago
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
        Me.UcCapturaDePago1 = New clsCapturarPago.ucCapturaDePago()
        Me.SuspendLayout()
        '
        'UcCapturaDePago1
        '
        Me.UcCapturaDePago1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcCapturaDePago1.Location = New System.Drawing.Point(0, 0)
        Me.UcCapturaDePago1.Name = "UcCapturaDePago1"
        Me.UcCapturaDePago1.Size = New System.Drawing.Size(896, 502)
        Me.UcCapturaDePago1.TabIndex = 0
        '
        'frmCapturaDePago
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(896, 502)
        Me.Controls.Add(Me.UcCapturaDePago1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCapturaDePago"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Captura de pago"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcCapturaDePago1 As clsCapturarPago.ucCapturaDePago
End Class
