''' <summary>
''' Acceso al sistema: pide el usuario (su perfil en Grupos y usuarios) y su contraseña y los compara con el usuario
''' guardado. Un usuario sin contraseña (nuevo, o con la contraseña reseteada) elige una con la ventana de aviAutGruposYUsuarios antes de
''' entrar. Al aceptar quedan el usuario que entró y su grupo.
''' </summary>
Public Class frmAcceso
    Inherits Form

    Private ReadOnly txtUsuario As New TextBox With {.Name = "txtUsuario", .Location = New Point(110, 20), .Width = 180, .MaxLength = 15}
    Private ReadOnly txtPassword As New TextBox With {.Name = "txtPassword", .Location = New Point(110, 55), .Width = 180, .PasswordChar = "*"c}
    Private WithEvents btnAceptar As New Button With {.Name = "btnAceptar", .Text = "Aceptar", .Location = New Point(110, 95)}
    Private ReadOnly btnCancelar As New Button With {.Name = "btnCancelar", .Text = "Cancelar", .Location = New Point(215, 95), .DialogResult = DialogResult.Cancel}
    Private ReadOnly oConsUsuarios As New evdeRia.clsConsUsuarios

    ''' <summary>El perfil del usuario que entró: el NombreDeUsuario de los controles.</summary>
    Public ReadOnly Property Usuario As String
    Public ReadOnly Property Grupo As Integer

    Public Sub New()
        Text = "Acceso al sistema"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(320, 135)
        Controls.AddRange({New Label With {.Text = "Usuario", .Location = New Point(20, 23), .AutoSize = True}, txtUsuario,
                           New Label With {.Text = "Contraseña", .Location = New Point(20, 58), .AutoSize = True}, txtPassword, btnAceptar, btnCancelar})
        AcceptButton = btnAceptar
        CancelButton = btnCancelar
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim Servidor = ConfigurationManager.AppSettings("Servidor"), BaseDeDatos = ConfigurationManager.AppSettings("BaseDeDatos")
        Dim rs = oConsUsuarios.ConsultaUsuario(BaseDeDatos, Servidor, txtUsuario.Text.Trim)
        Dim Existe = rs.Read()
        Dim Perfil = If(Existe, rs("Perfil").ToString.Trim, ""), Password = If(Existe, rs("Password").ToString, "")
        Dim NumeroDeUsuario = If(Existe, CInt(rs("Usuario")), 0), GrupoDelUsuario = If(Existe, CInt(rs("Grupo")), 0)
        rs.Close()

        If Existe AndAlso Password = "" Then
            ' La ventana de contraseñas de aviAutGruposYUsuarios lee el servidor y la base de datos que recibe su control.
            Dim ucGrupos As New aviAutGruposYUsuarios.ucAutGruposYUsuarios With {.Servidor = Servidor, .BaseDeDatos = BaseDeDatos}
            ucGrupos.Dispose()
            MsgBox("El usuario no tiene contraseña: asigne una para entrar.", MsgBoxStyle.Information, "ACCESO AL SISTEMA")
            Using frmPassword As New aviAutGruposYUsuarios.frmAsignarPassword With {.Usuario = NumeroDeUsuario, .Grupo = GrupoDelUsuario}
                frmPassword.ShowDialog(Me)
            End Using
            rs = oConsUsuarios.ConsultaUsuario(BaseDeDatos, Servidor, Perfil)
            rs.Read()
            Password = rs("Password").ToString
            rs.Close()
            If Password = "" Then Exit Sub
        ElseIf Not Existe OrElse Password <> txtPassword.Text Then
            MsgBox("El usuario o la contraseña no son correctos.", MsgBoxStyle.Exclamation, "ACCESO AL SISTEMA")
            txtPassword.Clear()
            txtPassword.Focus()
            Exit Sub
        End If

        _Usuario = Perfil
        _Grupo = GrupoDelUsuario
        DialogResult = DialogResult.OK
    End Sub
End Class
