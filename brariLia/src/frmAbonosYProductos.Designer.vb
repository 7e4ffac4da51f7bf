<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbonosYProductos
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UcAbonosYProductos1 = New brariLia.ucAbonosYProductos()
        Me.SuspendLayout()
        '
        'UcAbonosYProductos1
        '
        Me.UcAbonosYProductos1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcAbonosYProductos1.Name = "UcAbonosYProductos1"
        Me.UcAbonosYProductos1.TabIndex = 0
        '
        'frmAbonosYProductos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.UcAbonosYProductos1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbonosYProductos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Abonos y productos del credito"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcAbonosYProductos1 As brariLia.ucAbonosYProductos
End Class
