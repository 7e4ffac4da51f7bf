<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapturarPrecios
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
        Me.UcCapturarPrecios1 = New clsCapturarPrecios.ucCapturarPrecios()
        Me.SuspendLayout()
        '
        'UcCapturarPrecios1
        '
        Me.UcCapturarPrecios1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcCapturarPrecios1.Location = New System.Drawing.Point(0, 0)
        Me.UcCapturarPrecios1.Name = "UcCapturarPrecios1"
        Me.UcCapturarPrecios1.Size = New System.Drawing.Size(922, 240)
        Me.UcCapturarPrecios1.TabIndex = 0
        '
        'frmCapturarPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 240)
        Me.Controls.Add(Me.UcCapturarPrecios1)
        Me.Name = "frmCapturarPrecios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Captura de precios"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcCapturarPrecios1 As clsCapturarPrecios.ucCapturarPrecios
End Class
