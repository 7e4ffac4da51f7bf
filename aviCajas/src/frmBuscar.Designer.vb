<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscar))
        Me.UcBuscar1 = New clsBuscar.ucBuscar()
        Me.SuspendLayout()
        '
        'UcBuscar1
        '
        Me.UcBuscar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.UcBuscar1.BaseDeDatos = Nothing
        Me.UcBuscar1.CampoDescripcion = Nothing
        Me.UcBuscar1.CampoFotografia = Nothing
        Me.UcBuscar1.CampoLlave = Nothing
        Me.UcBuscar1.Location = New System.Drawing.Point(0, -1)
        Me.UcBuscar1.Name = "UcBuscar1"
        Me.UcBuscar1.NombreDeUsuario = Nothing
        Me.UcBuscar1.Servidor = Nothing
        Me.UcBuscar1.Size = New System.Drawing.Size(839, 412)
        Me.UcBuscar1.TabIndex = 0
        Me.UcBuscar1.TablaOVista = Nothing
        '
        'frmBuscar
        '
        Me.ClientSize = New System.Drawing.Size(835, 415)
        Me.Controls.Add(Me.UcBuscar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBuscar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Buscar"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents UcBuscar1 As clsBuscar.ucBuscar
End Class
