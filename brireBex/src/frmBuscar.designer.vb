<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscar))
        Me.UcBuscar1 = New clsBuscar.ucBuscar()
        Me.SuspendLayout()
        '
        'UcBuscar1
        '
        Me.UcBuscar1.BaseDeDatos = ""
        Me.UcBuscar1.BuscarPorTelefono = False
        Me.UcBuscar1.CampoDescripcion = Nothing
        Me.UcBuscar1.CampoFotografia = Nothing
        Me.UcBuscar1.CampoLlave = Nothing
        Me.UcBuscar1.CampoLlavePrimaria = Nothing
        Me.UcBuscar1.LlavePrimaria = Nothing
        Me.UcBuscar1.Location = New System.Drawing.Point(0, 0)
        Me.UcBuscar1.Name = "UcBuscar1"
        Me.UcBuscar1.NombreDeUsuario = ""
        Me.UcBuscar1.Servidor = ""
        Me.UcBuscar1.Size = New System.Drawing.Size(839, 412)
        Me.UcBuscar1.TabIndex = 0
        Me.UcBuscar1.TablaOVista = Nothing
        '
        'frmBuscar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(838, 414)
        Me.Controls.Add(Me.UcBuscar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBuscar"
        Me.Text = "Buscar"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcBuscar1 As clsBuscar.ucBuscar
End Class
