''' <summary>
''' Asigna una contraseña nueva al usuario Usuario del grupo Grupo: ucAutGruposYUsuarios la abre con
''' "Asignar Password". La contraseña se escribe dos veces y se graba tal como se escribió con
''' sp_AsignarNuevaPassword.
''' </summary>
Public Class frmAsignarPassword

    Private oMantUsuarios As New evdeRia.clsMantUsuarios

    ''' <summary>
    ''' Both stay 0 until the caller sets the write-only Grupo and Usuario properties before showing
    ''' the form; frmAcceso sets them from the user row it looked up.
    ''' </summary>
    Private pGrupo As Integer = 0
    Private pUsuario As Integer = 0

    Public WriteOnly Property Grupo() As Integer
        Set(ByVal value As Integer)
            pGrupo = value
        End Set
    End Property

    Public WriteOnly Property Usuario() As Integer
        Set(ByVal value As Integer)
            pUsuario = value
        End Set
    End Property

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Dr As SqlClient.SqlDataReader = Nothing

        ' The comparison is exact and case-sensitive, so "abc" and "ABC" are rejected, while two
        ' empty boxes match.
        If tbPassword.Text <> tbConfirmarPassword.Text Then
            MsgBox("La contraseña y su confirmacion no coinciden", MsgBoxStyle.Exclamation, "ASIGNAR CONTRASEÑA")
            tbConfirmarPassword.Focus()
            Exit Sub
        End If

        ' Only a first row whose Resultado is "NOK" keeps the form open; a result with no rows, or
        ' any other value, closes it as a success.
        Dr = oMantUsuarios.AsignarNuevaContraseña(pBaseDeDatos, pServidor, pUsuario, pGrupo, tbPassword.Text)
        If Dr.HasRows Then
            Dr.Read()
            If Dr.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al asignar la contraseña del usuario. Notifique a su administrador de sistemas.", _
                        MsgBoxStyle.Exclamation, "ERROR AL ASIGNAR CONTRASEÑA")
                Dr.Close()
                Exit Sub
            End If
        End If
        Dr.Close()
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
