<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBuscarImpresoras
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBuscarImpresoras))
        Me.fgImpresoras = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgImpresoras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgImpresoras
        '
        Me.fgImpresoras.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgImpresoras.AllowEditing = False
        Me.fgImpresoras.ColumnInfo = resources.GetString("fgImpresoras.ColumnInfo")
        Me.fgImpresoras.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgImpresoras.Location = New System.Drawing.Point(0, 0)
        Me.fgImpresoras.Name = "fgImpresoras"
        Me.fgImpresoras.Rows.Count = 1
        Me.fgImpresoras.Rows.DefaultSize = 19
        Me.fgImpresoras.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fgImpresoras.Size = New System.Drawing.Size(450, 318)
        Me.fgImpresoras.TabIndex = 24
        Me.fgImpresoras.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Blue
        '
        'frmBuscarImpresoras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 318)
        Me.Controls.Add(Me.fgImpresoras)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuscarImpresoras"
        Me.Text = "Buscar impresoras instaladas"
        CType(Me.fgImpresoras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgImpresoras As C1.Win.C1FlexGrid.C1FlexGrid
End Class
