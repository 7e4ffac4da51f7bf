<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultarExistencias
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultarExistencias))
        Me.UcConsExistencias1 = New aviConsExistencias.ucConsExistencias()
        Me.SuspendLayout()
        '
        'UcConsExistencias1
        '
        Me.UcConsExistencias1.Almacen = "0"
        Me.UcConsExistencias1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcConsExistencias1.BaseDeDatos = ""
        Me.UcConsExistencias1.Location = New System.Drawing.Point(0, -1)
        Me.UcConsExistencias1.Name = "UcConsExistencias1"
        Me.UcConsExistencias1.NombreDeUsuario = ""
        Me.UcConsExistencias1.Servidor = ""
        Me.UcConsExistencias1.Size = New System.Drawing.Size(830, 569)
        Me.UcConsExistencias1.TabIndex = 0
        '
        'frmConsultarExistencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(831, 570)
        Me.Controls.Add(Me.UcConsExistencias1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultarExistencias"
        Me.Text = "Consultar Existencias"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcConsExistencias1 As aviConsExistencias.ucConsExistencias
End Class
