<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNumDeSerie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNumDeSerie))
        Me.UcNumDeSerie1 = New clsNumDeSerie.ucNumDeSerie()
        Me.SuspendLayout()
        '
        'UcNumDeSerie1
        '
        Me.UcNumDeSerie1.BaseDeDatos = ""
        Me.UcNumDeSerie1.Location = New System.Drawing.Point(2, 2)
        Me.UcNumDeSerie1.Name = "UcNumDeSerie1"
        Me.UcNumDeSerie1.NombreDeUsuario = ""
        Me.UcNumDeSerie1.Producto = ""
        Me.UcNumDeSerie1.Servidor = ""
        Me.UcNumDeSerie1.Size = New System.Drawing.Size(433, 80)
        Me.UcNumDeSerie1.TabIndex = 0
        '
        'frmNumDeSerie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 82)
        Me.Controls.Add(Me.UcNumDeSerie1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNumDeSerie"
        Me.Text = "Números de Serie"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcNumDeSerie1 As clsNumDeSerie.ucNumDeSerie
End Class
