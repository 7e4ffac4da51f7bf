<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInformacionCliente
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInformacionCliente))
        Me.UcConsultaInformacion1 = New brireBex.ucConsultaInformacion()
        Me.SuspendLayout()
        '
        'UcConsultaInformacion1
        '
        Me.UcConsultaInformacion1.Location = New System.Drawing.Point(-2, -1)
        Me.UcConsultaInformacion1.Name = "UcConsultaInformacion1"
        Me.UcConsultaInformacion1.Size = New System.Drawing.Size(552, 355)
        Me.UcConsultaInformacion1.TabIndex = 0
        '
        'frmInformacionCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 356)
        Me.Controls.Add(Me.UcConsultaInformacion1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInformacionCliente"
        Me.Text = "Información del cliente"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UcConsultaInformacion1 As brireBex.ucConsultaInformacion
End Class
