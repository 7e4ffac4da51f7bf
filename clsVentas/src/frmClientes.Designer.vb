<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientes))
        Me.UcClientes1 = New brireBex.ucClientes()
        Me.SuspendLayout()
        '
        'UcClientes1
        '
        Me.UcClientes1.Almacen = 0
        Me.UcClientes1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcClientes1.BackColor = System.Drawing.Color.Transparent
        Me.UcClientes1.BaseDeDatos = Nothing
        Me.UcClientes1.Location = New System.Drawing.Point(0, 0)
        Me.UcClientes1.Margin = New System.Windows.Forms.Padding(4)
        Me.UcClientes1.Name = "UcClientes1"
        Me.UcClientes1.NombreDeUsuario = ""
        Me.UcClientes1.Servidor = Nothing
        Me.UcClientes1.Size = New System.Drawing.Size(1192, 720)
        Me.UcClientes1.TabIndex = 0
        '
        'frmClientes
        '
        Me.ClientSize = New System.Drawing.Size(1191, 720)
        Me.Controls.Add(Me.UcClientes1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClientes"
        Me.Text = "Catalogo de Clientes"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UcClientes1 As brireBex.ucClientes
End Class
