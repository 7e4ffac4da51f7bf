<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAutGruposYUsuarios
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.btnAgregarGrupo = New System.Windows.Forms.Button()
        Me.btnEliminarGrupo = New System.Windows.Forms.Button()
        Me.btnModificarUsuario = New System.Windows.Forms.Button()
        Me.btnAgregarUsuario = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnEliminarUsuario = New System.Windows.Forms.Button()
        Me.btnResetearPassword = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnAplicarCambios = New System.Windows.Forms.Button()
        Me.lbGrupos = New System.Windows.Forms.ListBox()
        Me.lbUsuarios = New System.Windows.Forms.ListBox()
        Me.tbArbolModificado = New System.Windows.Forms.TextBox()
        Me.tbGrupo = New System.Windows.Forms.TextBox()
        Me.tbUsuario = New System.Windows.Forms.TextBox()
        Me.btnAsignarPassword = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Grupos"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(217, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(141, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Autorizaciones para el grupo"
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Location = New System.Drawing.Point(220, 27)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(467, 399)
        Me.TreeView1.TabIndex = 15
        '
        'btnAgregarGrupo
        '
        Me.btnAgregarGrupo.Location = New System.Drawing.Point(18, 141)
        Me.btnAgregarGrupo.Name = "btnAgregarGrupo"
        Me.btnAgregarGrupo.Size = New System.Drawing.Size(196, 23)
        Me.btnAgregarGrupo.TabIndex = 2
        Me.btnAgregarGrupo.Text = "Agregar grupo"
        Me.btnAgregarGrupo.UseVisualStyleBackColor = True
        '
        'btnEliminarGrupo
        '
        Me.btnEliminarGrupo.Location = New System.Drawing.Point(18, 164)
        Me.btnEliminarGrupo.Name = "btnEliminarGrupo"
        Me.btnEliminarGrupo.Size = New System.Drawing.Size(196, 23)
        Me.btnEliminarGrupo.TabIndex = 3
        Me.btnEliminarGrupo.Text = "Eliminar grupo"
        Me.btnEliminarGrupo.UseVisualStyleBackColor = True
        '
        'btnModificarUsuario
        '
        Me.btnModificarUsuario.Location = New System.Drawing.Point(18, 351)
        Me.btnModificarUsuario.Name = "btnModificarUsuario"
        Me.btnModificarUsuario.Size = New System.Drawing.Size(196, 23)
        Me.btnModificarUsuario.TabIndex = 7
        Me.btnModificarUsuario.Text = "Modificar usuario"
        Me.btnModificarUsuario.UseVisualStyleBackColor = True
        '
        'btnAgregarUsuario
        '
        Me.btnAgregarUsuario.Location = New System.Drawing.Point(18, 328)
        Me.btnAgregarUsuario.Name = "btnAgregarUsuario"
        Me.btnAgregarUsuario.Size = New System.Drawing.Size(196, 23)
        Me.btnAgregarUsuario.TabIndex = 6
        Me.btnAgregarUsuario.Text = "Agregar usuario"
        Me.btnAgregarUsuario.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 198)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Usuarios del grupo"
        '
        'btnEliminarUsuario
        '
        Me.btnEliminarUsuario.Location = New System.Drawing.Point(18, 375)
        Me.btnEliminarUsuario.Name = "btnEliminarUsuario"
        Me.btnEliminarUsuario.Size = New System.Drawing.Size(196, 23)
        Me.btnEliminarUsuario.TabIndex = 8
        Me.btnEliminarUsuario.Text = "Eliminar usuario"
        Me.btnEliminarUsuario.UseVisualStyleBackColor = True
        '
        'btnResetearPassword
        '
        Me.btnResetearPassword.Location = New System.Drawing.Point(18, 404)
        Me.btnResetearPassword.Name = "btnResetearPassword"
        Me.btnResetearPassword.Size = New System.Drawing.Size(196, 23)
        Me.btnResetearPassword.TabIndex = 9
        Me.btnResetearPassword.Text = "Resetear password"
        Me.btnResetearPassword.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(220, 432)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(467, 11)
        Me.ProgressBar1.TabIndex = 16
        '
        'btnAplicarCambios
        '
        Me.btnAplicarCambios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAplicarCambios.Enabled = False
        Me.btnAplicarCambios.Location = New System.Drawing.Point(220, 449)
        Me.btnAplicarCambios.Name = "btnAplicarCambios"
        Me.btnAplicarCambios.Size = New System.Drawing.Size(467, 23)
        Me.btnAplicarCambios.TabIndex = 17
        Me.btnAplicarCambios.Text = "Aplicar cambios"
        Me.btnAplicarCambios.UseVisualStyleBackColor = True
        '
        'lbGrupos
        '
        Me.lbGrupos.FormattingEnabled = True
        Me.lbGrupos.Location = New System.Drawing.Point(18, 27)
        Me.lbGrupos.MultiColumn = True
        Me.lbGrupos.Name = "lbGrupos"
        Me.lbGrupos.Size = New System.Drawing.Size(196, 108)
        Me.lbGrupos.TabIndex = 1
        '
        'lbUsuarios
        '
        Me.lbUsuarios.FormattingEnabled = True
        Me.lbUsuarios.Location = New System.Drawing.Point(18, 214)
        Me.lbUsuarios.MultiColumn = True
        Me.lbUsuarios.Name = "lbUsuarios"
        Me.lbUsuarios.Size = New System.Drawing.Size(196, 108)
        Me.lbUsuarios.TabIndex = 5
        '
        'tbArbolModificado
        '
        Me.tbArbolModificado.BackColor = System.Drawing.Color.Yellow
        Me.tbArbolModificado.Enabled = False
        Me.tbArbolModificado.Location = New System.Drawing.Point(200, 449)
        Me.tbArbolModificado.Name = "tbArbolModificado"
        Me.tbArbolModificado.ReadOnly = True
        Me.tbArbolModificado.Size = New System.Drawing.Size(14, 20)
        Me.tbArbolModificado.TabIndex = 13
        Me.tbArbolModificado.TabStop = False
        Me.tbArbolModificado.Text = "0"
        Me.tbArbolModificado.Visible = False
        '
        'tbGrupo
        '
        Me.tbGrupo.BackColor = System.Drawing.Color.Yellow
        Me.tbGrupo.Enabled = False
        Me.tbGrupo.Location = New System.Drawing.Point(197, 8)
        Me.tbGrupo.Name = "tbGrupo"
        Me.tbGrupo.ReadOnly = True
        Me.tbGrupo.Size = New System.Drawing.Size(14, 20)
        Me.tbGrupo.TabIndex = 11
        Me.tbGrupo.TabStop = False
        Me.tbGrupo.Text = "0"
        Me.tbGrupo.Visible = False
        '
        'tbUsuario
        '
        Me.tbUsuario.BackColor = System.Drawing.Color.Yellow
        Me.tbUsuario.Enabled = False
        Me.tbUsuario.Location = New System.Drawing.Point(200, 195)
        Me.tbUsuario.Name = "tbUsuario"
        Me.tbUsuario.ReadOnly = True
        Me.tbUsuario.Size = New System.Drawing.Size(14, 20)
        Me.tbUsuario.TabIndex = 12
        Me.tbUsuario.TabStop = False
        Me.tbUsuario.Text = "0"
        Me.tbUsuario.Visible = False
        '
        'btnAsignarPassword
        '
        Me.btnAsignarPassword.Location = New System.Drawing.Point(18, 429)
        Me.btnAsignarPassword.Name = "btnAsignarPassword"
        Me.btnAsignarPassword.Size = New System.Drawing.Size(196, 23)
        Me.btnAsignarPassword.TabIndex = 10
        Me.btnAsignarPassword.Text = "Asignar Password"
        Me.btnAsignarPassword.UseVisualStyleBackColor = True
        '
        'ucAutGruposYUsuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnAsignarPassword)
        Me.Controls.Add(Me.tbUsuario)
        Me.Controls.Add(Me.tbGrupo)
        Me.Controls.Add(Me.tbArbolModificado)
        Me.Controls.Add(Me.lbUsuarios)
        Me.Controls.Add(Me.lbGrupos)
        Me.Controls.Add(Me.btnAplicarCambios)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnResetearPassword)
        Me.Controls.Add(Me.btnEliminarUsuario)
        Me.Controls.Add(Me.btnModificarUsuario)
        Me.Controls.Add(Me.btnAgregarUsuario)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnEliminarGrupo)
        Me.Controls.Add(Me.btnAgregarGrupo)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ucAutGruposYUsuarios"
        Me.Size = New System.Drawing.Size(695, 479)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents btnAgregarGrupo As System.Windows.Forms.Button
    Friend WithEvents btnEliminarGrupo As System.Windows.Forms.Button
    Friend WithEvents btnModificarUsuario As System.Windows.Forms.Button
    Friend WithEvents btnAgregarUsuario As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnEliminarUsuario As System.Windows.Forms.Button
    Friend WithEvents btnResetearPassword As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnAplicarCambios As System.Windows.Forms.Button
    Friend WithEvents lbGrupos As System.Windows.Forms.ListBox
    Friend WithEvents lbUsuarios As System.Windows.Forms.ListBox
    Friend WithEvents tbArbolModificado As System.Windows.Forms.TextBox
    Friend WithEvents tbGrupo As System.Windows.Forms.TextBox
    Friend WithEvents tbUsuario As System.Windows.Forms.TextBox
    Friend WithEvents btnAsignarPassword As System.Windows.Forms.Button

End Class
