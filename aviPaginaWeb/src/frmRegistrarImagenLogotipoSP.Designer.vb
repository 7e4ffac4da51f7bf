<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistrarImagenLogotipoSP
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
        Me.GrabarSegundoPlano = New System.ComponentModel.BackgroundWorker()
        Me.RegrabarSegundoPlano = New System.ComponentModel.BackgroundWorker()
        Me.GrabarCodigoSegundoPlano = New System.ComponentModel.BackgroundWorker()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'GrabarSegundoPlano
        '
        Me.GrabarSegundoPlano.WorkerReportsProgress = True
        '
        'RegrabarSegundoPlano
        '
        Me.RegrabarSegundoPlano.WorkerReportsProgress = True
        '
        'GrabarCodigoSegundoPlano
        '
        Me.GrabarCodigoSegundoPlano.WorkerReportsProgress = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(1, -1)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(212, 11)
        Me.ProgressBar.TabIndex = 0
        '
        'frmRegistrarImagenLogotipoSP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(212, 11)
        Me.Controls.Add(Me.ProgressBar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistrarImagenLogotipoSP"
        Me.Text = "Registrando Logotipo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrabarSegundoPlano As System.ComponentModel.BackgroundWorker
    Friend WithEvents RegrabarSegundoPlano As System.ComponentModel.BackgroundWorker
    Friend WithEvents GrabarCodigoSegundoPlano As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar

End Class
