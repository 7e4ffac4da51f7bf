<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExploradorWeb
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
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.btnIr = New System.Windows.Forms.Button()
        Me.wbNavegador = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtURL.Location = New System.Drawing.Point(3, 5)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(735, 20)
        Me.txtURL.TabIndex = 0
        '
        'btnIr
        '
        Me.btnIr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIr.Location = New System.Drawing.Point(742, 3)
        Me.btnIr.Name = "btnIr"
        Me.btnIr.Size = New System.Drawing.Size(50, 23)
        Me.btnIr.TabIndex = 1
        Me.btnIr.Text = "&Ir"
        Me.btnIr.UseVisualStyleBackColor = True
        '
        'wbNavegador
        '
        Me.wbNavegador.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbNavegador.Location = New System.Drawing.Point(0, 31)
        Me.wbNavegador.Name = "wbNavegador"
        Me.wbNavegador.Size = New System.Drawing.Size(795, 540)
        Me.wbNavegador.TabIndex = 2
        '
        'frmExploradorWeb
        '
        Me.AcceptButton = Me.btnIr
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 571)
        Me.Controls.Add(Me.wbNavegador)
        Me.Controls.Add(Me.btnIr)
        Me.Controls.Add(Me.txtURL)
        Me.Name = "frmExploradorWeb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorador web"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents btnIr As System.Windows.Forms.Button
    Friend WithEvents wbNavegador As System.Windows.Forms.WebBrowser
End Class
