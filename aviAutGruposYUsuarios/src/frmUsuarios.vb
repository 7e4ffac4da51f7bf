''' <summary>
''' Alta ("A") o cambio ("M") de un usuario del grupo Grupo: ucAutGruposYUsuarios la abre con
''' "Agregar usuario" y "Modificar usuario" (en el cambio llena antes tbUsuario, tbNombre y
''' tbUbicacion). Graba con sp_GrabarUsuario o sp_RegrabarUsuario.
''' </summary>
Public Class frmUsuarios

    Private oMantUsuarios As New evdeRia.clsMantUsuarios

    Private pGrupo As Integer = 0
    ''' <summary>
    ''' Used only in the "M" branch, to name the user being rewritten; an add ignores it.
    ''' </summary>
    Private pUsuario As Integer = 0
    ''' <summary>
    ''' "M" selects a change; any other value, including this empty default, is treated as an add by
    ''' both the caption in Load and the save branch in btnAceptar_Click.
    ''' </summary>
    Private pTipoDeProceso As String = ""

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

    Public WriteOnly Property TipoDeProceso() As String
        Set(ByVal value As String)
            pTipoDeProceso = value
        End Set
    End Property

    Private Sub frmUsuarios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If pTipoDeProceso = "M" Then
            Me.Text = "Modificar usuario"
        Else
            Me.Text = "Agregar usuario"
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Dr As SqlClient.SqlDataReader = Nothing

        ' Only the user field is required; tbNombre and tbUbicacion may be empty and are saved
        ' trimmed, like tbUsuario.
        If tbUsuario.Text.Trim = "" Then
            MsgBox("Debe especificar el usuario", MsgBoxStyle.Exclamation, "USUARIO")
            tbUsuario.Focus()
            Exit Sub
        End If

        ' A change passes pUsuario and pGrupo to identify the record, while an add passes only the
        ' group the new user joins.
        If pTipoDeProceso = "M" Then
            Dr = oMantUsuarios.RegrabarUsuario(pBaseDeDatos, pServidor, pUsuario, pGrupo, tbUsuario.Text.Trim, tbNombre.Text.Trim, tbUbicacion.Text.Trim)
        Else
            Dr = oMantUsuarios.GrabarUsuario(pBaseDeDatos, pServidor, pGrupo, tbUsuario.Text.Trim, tbNombre.Text.Trim, tbUbicacion.Text.Trim)
        End If
        ' An empty result counts as success; only a first-row Resultado of "NOK" shows the error
        ' and leaves the form open for another try.
        If Dr.HasRows Then
            Dr.Read()
            If Dr.Item("Resultado") = "NOK" Then
                MsgBox("Ocurrio un error al registrar el usuario. Notifique a su administrador de sistemas.", _
                        MsgBoxStyle.Exclamation, "ERROR AL REGISTRAR USUARIO")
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
