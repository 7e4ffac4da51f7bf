<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeleccionDeImpresion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeleccionDeImpresion))
        Me.UcSeleccionDeImpresion1 = New valvoTra.ucSeleccionDeImpresion()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'UcSeleccionDeImpresion1
        '
        Me.UcSeleccionDeImpresion1.Location = New System.Drawing.Point(0, 0)
        Me.UcSeleccionDeImpresion1.Name = "UcSeleccionDeImpresion1"
        Me.UcSeleccionDeImpresion1.Respuesta = 0
        Me.UcSeleccionDeImpresion1.Size = New System.Drawing.Size(455, 139)
        Me.UcSeleccionDeImpresion1.TabIndex = 0
        Me.UcSeleccionDeImpresion1.UsoCFDI = ""
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.Color.Yellow
        Me.txtCliente.Location = New System.Drawing.Point(155, 12)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = True
        Me.txtCliente.Size = New System.Drawing.Size(34, 20)
        Me.txtCliente.TabIndex = 2
        Me.txtCliente.TabStop = False
        Me.txtCliente.Visible = False
        '
        'frmSeleccionDeImpresion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 140)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.UcSeleccionDeImpresion1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSeleccionDeImpresion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seleccion De Impresion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents UcSeleccionDeImpresion1 As valvoTra.ucSeleccionDeImpresion
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
End Class
