<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInformacionWebSP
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GrabarSegundoPlano = New System.ComponentModel.BackgroundWorker()
        Me.RegrabarSegundoPlano = New System.ComponentModel.BackgroundWorker()
        Me.GrabarCodigoSegundoPlano = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(2)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(212, 11)
        Me.ProgressBar1.TabIndex = 1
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
        'frmInformacionWebSP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(212, 11)
        Me.Controls.Add(Me.ProgressBar1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInformacionWebSP"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents GrabarSegundoPlano As System.ComponentModel.BackgroundWorker
    Friend WithEvents RegrabarSegundoPlano As System.ComponentModel.BackgroundWorker
    Friend WithEvents GrabarCodigoSegundoPlano As System.ComponentModel.BackgroundWorker
End Class
