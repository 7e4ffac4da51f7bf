<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddaRenmeno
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddaRenmeno))
        Me.UcAddaRenmeno1 = New AddaRenmeno.ucAddaRenmeno()
        Me.SuspendLayout()
        '
        'UcAddaRenmeno1
        '
        Me.UcAddaRenmeno1.CodigoDeFin = "CANCELADO"
        Me.UcAddaRenmeno1.Location = New System.Drawing.Point(1, 1)
        Me.UcAddaRenmeno1.Name = "UcAddaRenmeno1"
        Me.UcAddaRenmeno1.NombreXML = ""
        Me.UcAddaRenmeno1.Size = New System.Drawing.Size(710, 531)
        Me.UcAddaRenmeno1.TabIndex = 0
        '
        'frmAddaRenmeno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 364)
        Me.Controls.Add(Me.UcAddaRenmeno1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddaRenmeno"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Addenda Renmeno"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcAddaRenmeno1 As AddaRenmeno.ucAddaRenmeno
End Class
