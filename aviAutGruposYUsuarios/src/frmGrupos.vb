''' <summary>
''' Alta de un grupo: ucAutGruposYUsuarios la abre con "Agregar grupo". Graba la descripción con
''' sp_GrabarGrupo en el servidor y la base de datos del control.
''' </summary>
Public Class frmGrupos

    Private oMantGrupos As New evdeRia.clsMantGrupos

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Dr As SqlClient.SqlDataReader = Nothing

        If tbDescripcion.Text.Trim = "" Then
            MsgBox("Debe especificar la descripcion del grupo", MsgBoxStyle.Exclamation, "DESCRIPCION DEL GRUPO")
            tbDescripcion.Focus()
            Exit Sub
        End If

        Dr = oMantGrupos.GrabarGrupo(pBaseDeDatos, pServidor, tbDescripcion.Text.Trim)
        If Dr.HasRows Then
            Dr.Read()
            If Dr.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al registrar el grupo. Notifique a su administrador de sistemas.", _
                        MsgBoxStyle.Exclamation, "ERROR AL REGISTRAR GRUPO")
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
