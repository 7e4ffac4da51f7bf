<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDomicilioDeEntrega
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
        Me.btnRegistrar = New System.Windows.Forms.Button()
        Me.tbObservaciones = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbRecibe = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbReferencia = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbEstado = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbMunicipio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbColonia = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbEntreCalles = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDomicilio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnRegistrar
        '
        Me.btnRegistrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnRegistrar.BackColor = System.Drawing.SystemColors.Control
        Me.btnRegistrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegistrar.Location = New System.Drawing.Point(599, 231)
        Me.btnRegistrar.Name = "btnRegistrar"
        Me.btnRegistrar.Size = New System.Drawing.Size(62, 50)
        Me.btnRegistrar.TabIndex = 44
        Me.btnRegistrar.Text = "&Registrar"
        Me.btnRegistrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegistrar.UseVisualStyleBackColor = True
        '
        'tbObservaciones
        '
        Me.tbObservaciones.Location = New System.Drawing.Point(70, 159)
        Me.tbObservaciones.MaxLength = 254
        Me.tbObservaciones.Multiline = True
        Me.tbObservaciones.Name = "tbObservaciones"
        Me.tbObservaciones.Size = New System.Drawing.Size(656, 66)
        Me.tbObservaciones.TabIndex = 43
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(342, 143)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Observaciones"
        '
        'tbRecibe
        '
        Me.tbRecibe.Location = New System.Drawing.Point(70, 119)
        Me.tbRecibe.MaxLength = 254
        Me.tbRecibe.Name = "tbRecibe"
        Me.tbRecibe.Size = New System.Drawing.Size(656, 20)
        Me.tbRecibe.TabIndex = 41
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 122)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Recibe"
        '
        'tbReferencia
        '
        Me.tbReferencia.Location = New System.Drawing.Point(70, 96)
        Me.tbReferencia.MaxLength = 254
        Me.tbReferencia.Name = "tbReferencia"
        Me.tbReferencia.Size = New System.Drawing.Size(656, 20)
        Me.tbReferencia.TabIndex = 39
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 99)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Referencia"
        '
        'tbEstado
        '
        Me.tbEstado.Location = New System.Drawing.Point(414, 73)
        Me.tbEstado.MaxLength = 60
        Me.tbEstado.Name = "tbEstado"
        Me.tbEstado.Size = New System.Drawing.Size(312, 20)
        Me.tbEstado.TabIndex = 37
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(368, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Estado"
        '
        'tbMunicipio
        '
        Me.tbMunicipio.Location = New System.Drawing.Point(70, 73)
        Me.tbMunicipio.MaxLength = 100
        Me.tbMunicipio.Name = "tbMunicipio"
        Me.tbMunicipio.Size = New System.Drawing.Size(291, 20)
        Me.tbMunicipio.TabIndex = 35
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Municipio"
        '
        'tbColonia
        '
        Me.tbColonia.Location = New System.Drawing.Point(70, 50)
        Me.tbColonia.MaxLength = 254
        Me.tbColonia.Name = "tbColonia"
        Me.tbColonia.Size = New System.Drawing.Size(656, 20)
        Me.tbColonia.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Colonia"
        '
        'tbEntreCalles
        '
        Me.tbEntreCalles.Location = New System.Drawing.Point(70, 27)
        Me.tbEntreCalles.MaxLength = 254
        Me.tbEntreCalles.Name = "tbEntreCalles"
        Me.tbEntreCalles.Size = New System.Drawing.Size(656, 20)
        Me.tbEntreCalles.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Entre calles"
        '
        'tbDomicilio
        '
        Me.tbDomicilio.Location = New System.Drawing.Point(70, 4)
        Me.tbDomicilio.MaxLength = 254
        Me.tbDomicilio.Name = "tbDomicilio"
        Me.tbDomicilio.Size = New System.Drawing.Size(656, 20)
        Me.tbDomicilio.TabIndex = 29
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Domicilio"
        '
        'btnEliminar
        '
        Me.btnEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnEliminar.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEliminar.Location = New System.Drawing.Point(664, 231)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(62, 50)
        Me.btnEliminar.TabIndex = 45
        Me.btnEliminar.Text = "&Eliminar"
        Me.btnEliminar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'frmDomicilioDeEntrega
        '
        Me.ClientSize = New System.Drawing.Size(729, 283)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnRegistrar)
        Me.Controls.Add(Me.tbObservaciones)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tbRecibe)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbReferencia)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbEstado)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbMunicipio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbColonia)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbEntreCalles)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbDomicilio)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmDomicilioDeEntrega"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btnRegistrar As System.Windows.Forms.Button
    Friend WithEvents tbObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbRecibe As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbReferencia As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbEstado As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbMunicipio As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbColonia As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbEntreCalles As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbDomicilio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
End Class
