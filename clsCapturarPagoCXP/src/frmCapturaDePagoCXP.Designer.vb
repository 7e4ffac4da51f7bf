<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapturaDePagoCXP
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
        Me.UcCapturaDePagoCXP1 = New clsCapturarPagoCXP.ucCapturaDePagoCXP()
        Me.SuspendLayout()
        '
        'UcCapturaDePagoCXP1
        '
        Me.UcCapturaDePagoCXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcCapturaDePagoCXP1.Location = New System.Drawing.Point(0, 0)
        Me.UcCapturaDePagoCXP1.Name = "UcCapturaDePagoCXP1"
        Me.UcCapturaDePagoCXP1.Size = New System.Drawing.Size(320, 308)
        Me.UcCapturaDePagoCXP1.TabIndex = 0
        '
        'frmCapturaDePagoCXP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 308)
        Me.Controls.Add(Me.UcCapturaDePagoCXP1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCapturaDePagoCXP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registrar pago"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcCapturaDePagoCXP1 As clsCapturarPagoCXP.ucCapturaDePagoCXP
End Class
