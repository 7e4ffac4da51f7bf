<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarProducto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscarProducto))
        Me.UcBuscarP1 = New clsBuscarP.ucBuscarP()
        Me.SuspendLayout()
        '
        'UcBuscarP1
        '
        Me.UcBuscarP1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcBuscarP1.BaseDeDatos = Nothing
        Me.UcBuscarP1.Location = New System.Drawing.Point(0, 2)
        Me.UcBuscarP1.Name = "UcBuscarP1"
        Me.UcBuscarP1.NombreDeUsuario = Nothing
        Me.UcBuscarP1.Servidor = Nothing
        Me.UcBuscarP1.Size = New System.Drawing.Size(830, 569)
        Me.UcBuscarP1.TabIndex = 0
        '
        'frmBuscarProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 572)
        Me.Controls.Add(Me.UcBuscarP1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBuscarProducto"
        Me.Text = "Buscar un producto"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents UcBuscarP1 As clsBuscarP.ucBuscarP
End Class
