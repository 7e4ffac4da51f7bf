<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPruebaEnvioDeCorreo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPruebaEnvioDeCorreo))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbDestinatario = New System.Windows.Forms.TextBox()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.tbArchivoPDF = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbArchivoXML = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnBuscarPDF = New System.Windows.Forms.Button()
        Me.btnBuscarXML = New System.Windows.Forms.Button()
        Me.tbServidor = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbUsuario = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbPassword = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbPuerto = New System.Windows.Forms.TextBox()
        Me.tbAsunto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbMensaje = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbEnviar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 145)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Direccion de correo"
        '
        'tbDestinatario
        '
        Me.tbDestinatario.Location = New System.Drawing.Point(121, 143)
        Me.tbDestinatario.Name = "tbDestinatario"
        Me.tbDestinatario.Size = New System.Drawing.Size(360, 20)
        Me.tbDestinatario.TabIndex = 11
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'tbArchivoPDF
        '
        Me.tbArchivoPDF.Enabled = False
        Me.tbArchivoPDF.Location = New System.Drawing.Point(121, 228)
        Me.tbArchivoPDF.Name = "tbArchivoPDF"
        Me.tbArchivoPDF.ReadOnly = True
        Me.tbArchivoPDF.Size = New System.Drawing.Size(360, 20)
        Me.tbArchivoPDF.TabIndex = 16
        Me.tbArchivoPDF.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 230)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Archivo PDF"
        '
        'tbArchivoXML
        '
        Me.tbArchivoXML.Enabled = False
        Me.tbArchivoXML.Location = New System.Drawing.Point(121, 254)
        Me.tbArchivoXML.Name = "tbArchivoXML"
        Me.tbArchivoXML.ReadOnly = True
        Me.tbArchivoXML.Size = New System.Drawing.Size(360, 20)
        Me.tbArchivoXML.TabIndex = 19
        Me.tbArchivoXML.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 256)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Archivo XML"
        '
        'btnBuscarPDF
        '
        Me.btnBuscarPDF.Location = New System.Drawing.Point(87, 226)
        Me.btnBuscarPDF.Name = "btnBuscarPDF"
        Me.btnBuscarPDF.Size = New System.Drawing.Size(28, 23)
        Me.btnBuscarPDF.TabIndex = 15
        Me.btnBuscarPDF.UseVisualStyleBackColor = True
        '
        'btnBuscarXML
        '
        Me.btnBuscarXML.Location = New System.Drawing.Point(87, 252)
        Me.btnBuscarXML.Name = "btnBuscarXML"
        Me.btnBuscarXML.Size = New System.Drawing.Size(28, 23)
        Me.btnBuscarXML.TabIndex = 18
        Me.btnBuscarXML.UseVisualStyleBackColor = True
        '
        'tbServidor
        '
        Me.tbServidor.Enabled = False
        Me.tbServidor.Location = New System.Drawing.Point(121, 12)
        Me.tbServidor.Name = "tbServidor"
        Me.tbServidor.ReadOnly = True
        Me.tbServidor.Size = New System.Drawing.Size(360, 20)
        Me.tbServidor.TabIndex = 1
        Me.tbServidor.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Servidor de correo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Usuario"
        '
        'tbUsuario
        '
        Me.tbUsuario.Enabled = False
        Me.tbUsuario.Location = New System.Drawing.Point(121, 38)
        Me.tbUsuario.Name = "tbUsuario"
        Me.tbUsuario.ReadOnly = True
        Me.tbUsuario.Size = New System.Drawing.Size(360, 20)
        Me.tbUsuario.TabIndex = 3
        Me.tbUsuario.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Password"
        '
        'tbPassword
        '
        Me.tbPassword.Enabled = False
        Me.tbPassword.Location = New System.Drawing.Point(121, 64)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.ReadOnly = True
        Me.tbPassword.Size = New System.Drawing.Size(125, 20)
        Me.tbPassword.TabIndex = 5
        Me.tbPassword.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(385, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Puerto"
        '
        'tbPuerto
        '
        Me.tbPuerto.Enabled = False
        Me.tbPuerto.Location = New System.Drawing.Point(429, 64)
        Me.tbPuerto.Name = "tbPuerto"
        Me.tbPuerto.ReadOnly = True
        Me.tbPuerto.Size = New System.Drawing.Size(52, 20)
        Me.tbPuerto.TabIndex = 7
        Me.tbPuerto.TabStop = False
        '
        'tbAsunto
        '
        Me.tbAsunto.Location = New System.Drawing.Point(121, 117)
        Me.tbAsunto.Name = "tbAsunto"
        Me.tbAsunto.Size = New System.Drawing.Size(360, 20)
        Me.tbAsunto.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Asunto"
        '
        'tbMensaje
        '
        Me.tbMensaje.Location = New System.Drawing.Point(121, 169)
        Me.tbMensaje.Multiline = True
        Me.tbMensaje.Name = "tbMensaje"
        Me.tbMensaje.Size = New System.Drawing.Size(360, 53)
        Me.tbMensaje.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 171)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Mensaje"
        '
        'tbEnviar
        '
        Me.tbEnviar.Location = New System.Drawing.Point(388, 280)
        Me.tbEnviar.Name = "tbEnviar"
        Me.tbEnviar.Size = New System.Drawing.Size(93, 23)
        Me.tbEnviar.TabIndex = 20
        Me.tbEnviar.Text = "Enviar prueba"
        Me.tbEnviar.UseVisualStyleBackColor = True
        '
        'frmPruebaEnvioDeCorreo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 311)
        Me.Controls.Add(Me.tbEnviar)
        Me.Controls.Add(Me.tbMensaje)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.tbAsunto)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbPuerto)
        Me.Controls.Add(Me.tbPassword)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbUsuario)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbServidor)
        Me.Controls.Add(Me.btnBuscarXML)
        Me.Controls.Add(Me.btnBuscarPDF)
        Me.Controls.Add(Me.tbArchivoXML)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbArchivoPDF)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbDestinatario)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPruebaEnvioDeCorreo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prueba de Envio de Correo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbDestinatario As System.Windows.Forms.TextBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tbArchivoPDF As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbArchivoXML As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarPDF As System.Windows.Forms.Button
    Friend WithEvents btnBuscarXML As System.Windows.Forms.Button
    Friend WithEvents tbServidor As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbPuerto As System.Windows.Forms.TextBox
    Friend WithEvents tbAsunto As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbMensaje As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbEnviar As System.Windows.Forms.Button
End Class
