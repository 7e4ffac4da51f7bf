<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarPorProducto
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
        Me.UcBuscarXP1 = New clsBuscarXP.ucBuscarXP()
        Me.SuspendLayout()
        '
        'UcBuscarXP1
        '
        Me.UcBuscarXP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcBuscarXP1.Name = "UcBuscarXP1"
        Me.UcBuscarXP1.TabIndex = 0
        '
        'frmBuscarPorProducto
        '
        Me.ClientSize = New System.Drawing.Size(735, 515)
        Me.Controls.Add(Me.UcBuscarXP1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscarPorProducto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BUSCAR PRODUCTO"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcBuscarXP1 As clsBuscarXP.ucBuscarXP
End Class
