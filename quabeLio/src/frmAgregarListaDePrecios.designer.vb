<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgregarListaDePrecios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgregarListaDePrecios))
        Me.UcMantPorcGenerales1 = New aviMantPorcGenerales.ucMantPorcGenerales()
        Me.SuspendLayout()
        '
        'UcMantPorcGenerales1
        '
        Me.UcMantPorcGenerales1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcMantPorcGenerales1.BaseDeDatos = Nothing
        Me.UcMantPorcGenerales1.Location = New System.Drawing.Point(1, 1)
        Me.UcMantPorcGenerales1.Name = "UcMantPorcGenerales1"
        Me.UcMantPorcGenerales1.NombreDeUsuario = ""
        Me.UcMantPorcGenerales1.Servidor = Nothing
        Me.UcMantPorcGenerales1.Size = New System.Drawing.Size(576, 231)
        Me.UcMantPorcGenerales1.TabIndex = 0
        '
        'frmAgregarListaDePrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 233)
        Me.Controls.Add(Me.UcMantPorcGenerales1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgregarListaDePrecios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Agregar Lista"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcMantPorcGenerales1 As aviMantPorcGenerales.ucMantPorcGenerales
End Class
