<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValeDeCajaDesdeNDC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValeDeCajaDesdeNDC))
        Me.UcValeDeCaja1 = New aviValeDeCaja.ucValeDeCaja()
        Me.SuspendLayout()
        '
        'UcValeDeCaja1
        '
        Me.UcValeDeCaja1.Almacen = 0
        Me.UcValeDeCaja1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcValeDeCaja1.BaseDeDatos = ""
        Me.UcValeDeCaja1.Caja = 0
        Me.UcValeDeCaja1.Location = New System.Drawing.Point(3, 2)
        Me.UcValeDeCaja1.Name = "UcValeDeCaja1"
        Me.UcValeDeCaja1.NombreDeUsuario = ""
        Me.UcValeDeCaja1.Servidor = ""
        Me.UcValeDeCaja1.Size = New System.Drawing.Size(354, 281)
        Me.UcValeDeCaja1.TabIndex = 0
        '
        'frmValeDeCajaDesdeNDC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(357, 283)
        Me.Controls.Add(Me.UcValeDeCaja1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmValeDeCajaDesdeNDC"
        Me.Text = "Vale de caja originado por una devolución"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcValeDeCaja1 As aviValeDeCaja.ucValeDeCaja
End Class
