' Lets an operator manage security groups, the users in each group and the options each group may
' use. Choosing a group in lbGrupos loads its users into lbUsuarios and rebuilds TreeView1 from
' that group's authorization rows. The arrays ArrGrupos and ArrUsuarios map list positions to
' database keys, and those keys are copied into tbGrupo and tbUsuario, which every data call
' reads. Checking tree nodes enables btnAplicarCambios, which walks the tree and rewrites each
' option's authorization. The host must set Servidor and BaseDeDatos before calling
' InicializarControl.
Imports clsProcGenerales
Imports evdeRia
Imports System.Windows.Forms

Public Class ucAutGruposYUsuarios

    ''' <summary>
    ''' The oMant objects do writes and the oCons objects do reads. Each call returns a
    ''' SqlDataReader that the caller must close; write calls report success in a "Resultado" column
    ''' of "OK" or "NOK".
    ''' </summary>
    Private oMantGrupos As New clsMantGrupos
    Private oConsGrupos As New clsConsGrupos

    Private oMantUsuarios As New clsMantUsuarios
    Private oConsUsuarios As New clsConsUsuarios

    Private oConsAutorizaciones As New clsConsAutorizaciones
    Private oMantAutorizaciones As New clsMantAutorizaciones

    ''' <summary>
    ''' ArrGrupos(i) is the group key for item i of lbGrupos, and ArrUsuarios(i) is the user key for
    ''' item i of lbUsuarios. Each array is filled in the same loop as its list, so the indices
    ''' match.
    ''' </summary>
    Dim ArrGrupos() As Integer
    Dim ArrUsuarios() As Integer
    ''' <summary>
    ''' Stays True until Load runs. While it is True, changes to tbArbolModificado and to the
    ''' lbUsuarios selection are ignored, so filling the lists during setup does not change
    ''' tbUsuario or the apply button.
    ''' </summary>
    Private Cargando As Boolean = True

    Public Event btnSalirClick()

    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As Long, _
    ByVal pszFile As String, ByVal uCommand As Long, ByVal dwData As Long) As Long


    ''' <summary>
    ''' Passed with BaseDeDatos to every query and maintenance call, so both must be set before any
    ''' list is filled.
    ''' </summary>
    Public Property Servidor() As String
        Get
            Servidor = pServidor
        End Get
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public Property BaseDeDatos() As String
        Get
            BaseDeDatos = pBaseDeDatos
        End Get
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property


#Region "Manejo de eventos"
    ''' <summary>
    ''' The group list is reloaded after the dialog closes, whatever the user did in it, so a new
    ''' group appears at once. A form shown with ShowDialog is not disposed when it closes, so it is
    ''' disposed here.
    ''' </summary>
    Private Sub btnAgregarGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarGrupo.Click
        Dim oFrmGrupos As New frmGrupos

        With oFrmGrupos

            .ShowDialog(Me)

        End With
        oFrmGrupos.Dispose()
        LlenarListasDeGrupos()

    End Sub

    ''' <summary>
    ''' Uses the same frmUsuarios form as btnModificarUsuario, but with process type "A" instead of
    ''' "M", and passes the current group and user keys.
    ''' </summary>
    Private Sub btnAgregarUsuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarUsuario.Click
        Dim oFrmUsuarios As New frmUsuarios

        With oFrmUsuarios
            .Grupo = tbGrupo.Text
            .Usuario = tbUsuario.Text
            .TipoDeProceso = "A"
            .ShowDialog(Me)
        End With
        oFrmUsuarios.Dispose()
        LlenarListaDeUsuarios()
    End Sub

    Private Sub btnEliminarUsuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarUsuario.Click
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim fResp As String = ""
        ' lbUsuarios.Text is the text of the selected item, so an empty value means no user is
        ' selected.
        If Len(lbUsuarios.Text.Trim) > 0 Then
            ' The built-in user is recognised only by its displayed profile text.
            If lbUsuarios.Text.Trim = "Administrador" Then
                MsgBox("No se permite borrar este usuario", MsgBoxStyle.Critical, "USUARIO DE ADMINISTRADORES")
            Else
                ' DefaultButton2 makes No the default choice, so pressing Enter does not delete
                ' the user.
                fResp = MsgBox(lbUsuarios.Text.Trim & " será eliminado del grupo al que pertenece" & vbCrLf & vbCrLf & _
                            "Realmente desea borrar el usuario...?", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "ELIMINAR GRUPO")

                If fResp = vbYes Then
                    ' Deletes by the keys in tbUsuario and tbGrupo, not by the list text. A
                    ' failure message appears only when a row comes back with "NOK"; an empty
                    ' reader shows nothing.
                    Dr = oMantUsuarios.BorrarUsuario(pBaseDeDatos, pServidor, tbUsuario.Text, tbGrupo.Text)
                    If Dr.HasRows Then
                        Dr.Read()
                        If Dr.Item("Resultado") = "NOK" Then
                            MsgBox("Ocurrio un error al eliminar al usuario de la base de datos. Notifique a su administrador de sistemas.", _
                                    MsgBoxStyle.Exclamation, "ERROR AL ELIMINAR USUARIO")
                        End If
                    End If
                    Dr.Close()
                End If
                ' Runs whether or not the deletion was confirmed.
                LlenarListaDeUsuarios()
            End If
        Else
            MsgBox("Debe seleccionar un usuario primero", MsgBoxStyle.Exclamation, "SELECCIONE USUARIO")
            lbUsuarios.Focus()
        End If
    End Sub

    Private Sub btnEliminarGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarGrupo.Click
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim fMsgBox As Integer = 0

        ' The protected group is recognised only by its displayed description.
        If lbGrupos.Text.Trim = "Administradores" Then
            MsgBox("No se permite borrar este grupo", MsgBoxStyle.Critical, "GRUPO DE ADMINISTRADORES")
        Else
            fMsgBox = MsgBox("Seran eliminadas las autorizaciones y los usuarios que pertenecen a este grupo" & _
                        vbCrLf & vbCrLf & "Realmente desea borrar el grupo...?", _
                        MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "ELIMINAR GRUPO")

            If fMsgBox = vbYes Then
                ' Deletes in a fixed order: the group's authorizations, then its users, then the
                ' group itself. Each step runs only if the step before it returned "OK", so the
                ' group row is removed after its dependent rows. The first failure shows a message
                ' naming that step and stops the chain; the "S/R" messages cover the case where no
                ' row came back.
                Dr = oMantAutorizaciones.BorrarAutorizaciones(pBaseDeDatos, pServidor, tbGrupo.Text)
                If Dr.HasRows Then
                    Dr.Read()
                    If Dr.Item("Resultado") = "OK" Then
                        Dr.Close()
                        Dr = oMantUsuarios.BorrarUsuariosDeUnGrupo(pBaseDeDatos, pServidor, tbGrupo.Text)
                        If Dr.HasRows Then
                            Dr.Read()
                            If Dr.Item("Resultado") = "OK" Then
                                Dr.Close()
                                Dr = oMantGrupos.BorrarGrupo(pBaseDeDatos, pServidor, tbGrupo.Text)
                                If Dr.HasRows Then
                                    Dr.Read()
                                    If Dr.Item("Resultado") = "NOK" Then
                                        MsgBox("Ocurrio un error al borrar el grupo. Notifique a su administrador de sistemas", _
                                                MsgBoxStyle.Critical, "BORRAR GRUPO")
                                    End If
                                Else
                                    MsgBox("Ocurrio un error al borrar el grupo S/R. Notifique a su administrador de sistemas", _
                                            MsgBoxStyle.Critical, "BORRAR GRUPO")
                                End If
                            Else
                                MsgBox("Ocurrio un error al borrar los usuarios del grupo. Notifique a su administrador de sistemas", _
                                        MsgBoxStyle.Critical, "BORRAR USUARIOS")
                            End If
                        Else
                            MsgBox("Ocurrio un error al borrar los usuarios del grupo S/R. Notifique a su administrador de sistemas", _
                                    MsgBoxStyle.Critical, "BORRAR USUARIOS")
                        End If
                    Else
                        MsgBox("Ocurrio un error al borrar las autorizaciones del grupo. Notifique a su administrador de sistemas", _
                                MsgBoxStyle.Critical, "BORRAR AUTORIZACIONES DEL GRUPO")
                    End If
                Else
                    MsgBox("Ocurrio un error al borrar las autorizaciones del grupo S/R. Notifique a su administrador de sistemas", _
                            MsgBoxStyle.Critical, "BORRAR AUTORIZACIONES DEL GRUPO")
                End If
                ' Closes whichever reader was assigned last in the chain.
                Dr.Close()

            End If
            LlenarListasDeGrupos()
        End If

    End Sub
#End Region


#Region "Llenar Arbol de Autorizaciones"
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        If e.Action <> TreeViewAction.Unknown Then
            Try
                ' The first root node cannot be unchecked. A user click on it is undone here, and
                ' the rest of the handler is skipped.
                If e.Node.Level = 0 Then
                    If e.Node.Index = 0 Then
                        e.Node.Checked = True
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try

            ' The tree is disabled during the cascade so the user cannot click again before it
            ' finishes.
            TreeView1.Enabled = False
            If e.Node.Nodes.Count > 0 Then
                ChecarTodosLosNodosHijos(e.Node, e.Node.Checked)
            End If
            ' Setting this flag to 1 also fires tbArbolModificado_TextChanged, which enables the
            ' apply button once loading has finished.
            tbArbolModificado.Text = 1
            TreeView1.Enabled = True
            btnAplicarCambios.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Works depth first, giving every descendant the state of the clicked node. For example,
    ''' unchecking a level-1 node clears all of its level-2, 3 and 4 nodes.
    ''' </summary>
    Private Sub ChecarTodosLosNodosHijos(ByVal TreeNode As TreeNode, ByVal Checar As Boolean)
        Dim Nodo As TreeNode

        For Each Nodo In TreeNode.Nodes
            Nodo.Checked = Checar
            If Nodo.Nodes.Count > 0 Then
                ChecarTodosLosNodosHijos(Nodo, Checar)
            End If
        Next

    End Sub
#End Region


#Region "Llenar Listas de Grupos y Usuarios"
    ''' <summary>
    ''' Public entry point. Selecting group 0 fires lbGrupos_SelectedIndexChanged, which loads that
    ''' group's users and tree. It assumes at least one group and one user exist, because setting
    ''' index 0 on an empty ListBox throws ArgumentOutOfRangeException. The apply button is disabled
    ''' afterwards because loading the tree is not a change.
    ''' </summary>
    Public Sub InicializarControl()
        LlenarListasDeGrupos()
        lbGrupos.SelectedIndex = 0
        lbUsuarios.SelectedIndex = 0
        btnAplicarCambios.Enabled = False
    End Sub

    Private Sub LlenarListasDeGrupos()
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim fGrupos As Integer = 0

        Dr = oConsGrupos.GruposPorNumero(BaseDeDatos, Servidor)

        lbGrupos.Items.Clear()
        ' Resets the array to a single element. Each row then grows it with Preserve: for three
        ' rows the sizes go 1, 1, 2, 3, and keys land at indices 0, 1 and 2, matching the list
        ' items.
        ReDim ArrGrupos(fGrupos)

        If Dr.HasRows Then
            Do While Dr.Read()
                ReDim Preserve ArrGrupos(fGrupos)
                ' Descripcion is shown in the list, and Grupo is stored as the key at the same
                ' index.
                lbGrupos.Items.Add(Dr.Item("Descripcion").ToString)
                ArrGrupos(fGrupos) = Dr.Item("Grupo")
                fGrupos = fGrupos + 1
            Loop
        End If
        Dr.Close()
    End Sub

    ''' <summary>
    ''' Order matters here. tbUsuario is set to "0" to mean that no user is selected.
    ''' LlenarListaDeUsuarios sets tbGrupo from ArrGrupos, and the tree is then loaded from that new
    ''' tbGrupo value.
    ''' </summary>
    Private Sub lbGrupos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbGrupos.SelectedIndexChanged
        ProgressBar1.Value = 0
        tbUsuario.Text = "0"
        LlenarListaDeUsuarios()
        LlenarArbolDeAutorizaciones(tbGrupo.Text)
    End Sub

    Private Sub LlenarListaDeUsuarios()
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim fUsuarios As Integer = 0

        If lbGrupos.SelectedIndex >= 0 Then
            ' The integer key is stored as text. Later calls, including the Integer parameter of
            ' LlenarArbolDeAutorizaciones, convert it back implicitly.
            tbGrupo.Text = ArrGrupos(lbGrupos.SelectedIndex)
        End If
        Dr = oConsUsuarios.UsuariosPorGrupo(BaseDeDatos, Servidor, tbGrupo.Text)

        lbUsuarios.Items.Clear()
        ReDim ArrUsuarios(fUsuarios)

        If Dr.HasRows Then
            Do While Dr.Read()
                ReDim Preserve ArrUsuarios(fUsuarios)
                ' Perfil is shown in the list, and Usuario is stored as the key at the same index.
                lbUsuarios.Items.Add(Dr.Item("Perfil").ToString)
                ArrUsuarios(fUsuarios) = Dr.Item("Usuario")
                fUsuarios = fUsuarios + 1
            Loop
        End If
        Dr.Close()


    End Sub


    ''' <summary>
    ''' Relationship gives a row's depth: 0 is a root and 1 to 4 are nested levels. The tn*Nodo
    ''' variables hold the most recent node at each depth, and each row is attached under the latest
    ''' node one level up, so the rows must come in tree order. For example, depths 0, 1, 2, 1 give
    ''' a root, child A under the root, a grandchild under A, and child B under the root; a
    ''' following depth-2 row would go under B. A non-numeric Relationship keeps the previous row's
    ''' depth, and depths above 4 are skipped.
    ''' </summary>
    Private Sub LlenarArbolDeAutorizaciones(ByVal Grupo As Integer)
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim tnPrimerNodo As TreeNode = Nothing
        Dim tnSegundoNodo As TreeNode = Nothing
        Dim tnTercerNodo As TreeNode = Nothing
        Dim tnCuartoNodo As TreeNode = Nothing
        Dim tnQuintoNodo As TreeNode = Nothing
        Dim Relationship As Integer = 0
        Dim Llave As Boolean = True

        TreeView1.Nodes.Clear()
        ' The tree is hidden while it is rebuilt and shown again at the end.
        TreeView1.Visible = False

        Dr = oConsAutorizaciones.ConsultaAutorizacionesPorGrupo(BaseDeDatos, Servidor, Grupo)
        If Dr.HasRows Then
            Do While Dr.Read()
                If IsNumeric(Dr.Item("Relationship")) Then
                    Relationship = Dr.Item("Relationship")
                End If

                If Relationship = 0 Then
                    Dim tnRootNode As New TreeNode

                    tnRootNode.Text = Dr.Item("Text").ToString.Trim
                    ' Root nodes get no Tag, and RegrabarAutorizacionesDelArbol writes only child
                    ' nodes, so roots are never saved.
                    tnRootNode.Checked = True
                    tnRootNode.ExpandAll()
                    TreeView1.SelectedNode = tnRootNode
                    TreeView1.TopNode = tnRootNode
                    TreeView1.Nodes.Add(tnRootNode)
                    tnPrimerNodo = tnRootNode
                ElseIf Relationship = 1 Then
                    CrearNodosSecundarios(Relationship, tnPrimerNodo, tnSegundoNodo, Dr.Item("Text").ToString.Trim, Dr.Item("Opcion"), Dr.Item("Autorizado"))
                ElseIf Relationship = 2 Then
                    CrearNodosSecundarios(Relationship, tnSegundoNodo, tnTercerNodo, Dr.Item("Text").ToString.Trim, Dr.Item("Opcion"), Dr.Item("Autorizado"))
                ElseIf Relationship = 3 Then
                    CrearNodosSecundarios(Relationship, tnTercerNodo, tnCuartoNodo, Dr.Item("Text").ToString.Trim, Dr.Item("Opcion"), Dr.Item("Autorizado"))
                ElseIf Relationship = 4 Then
                    CrearNodosSecundarios(Relationship, tnCuartoNodo, tnQuintoNodo, Dr.Item("Text").ToString.Trim, Dr.Item("Opcion"), Dr.Item("Autorizado"))
                End If


            Loop
            ' Runs only when at least one row was read, so that Nodes(0) exists.
            TreeView1.TopNode = TreeView1.Nodes(0)
            TreeView1.ExpandAll()
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            TreeView1.HideSelection = False
        End If
        Dr.Close()

        TreeView1.Visible = True
    End Sub

    ''' <summary>
    ''' Tag holds the option key (Opcion), which is later passed to RegrabarAutorizaciones. The new
    ''' node is returned through the ByRef NodoHijo, so the caller's variable for that depth now
    ''' points to it.
    ''' </summary>
    Private Sub CrearNodosSecundarios(ByVal IndicePadre As Integer, ByVal NodoPadre As TreeNode, ByRef NodoHijo As TreeNode, ByVal Texto As String, ByVal Llave As Integer, ByVal Seleccionado As Boolean)
        Dim tnChildNode As New TreeNode

        tnChildNode.Text = Texto
        tnChildNode.Tag = Llave
        tnChildNode.Checked = Seleccionado
        tnChildNode.ExpandAll()
        NodoPadre.Nodes.Add(tnChildNode)
        NodoHijo = tnChildNode
    End Sub


    ''' <summary>
    ''' Copies the flag into the apply button: 0 disables it and 1 enables it. Non-numeric text
    ''' counts as 0, and other numbers leave the button as it is.
    ''' </summary>
    Private Sub tbArbolModificado_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbArbolModificado.TextChanged
        Dim fOpcion As Integer = 0

        If Cargando = False Then
            If IsNumeric(tbArbolModificado.Text) Then
                fOpcion = tbArbolModificado.Text

            End If

            If fOpcion = 0 Then
                btnAplicarCambios.Enabled = False
            ElseIf fOpcion = 1 Then
                btnAplicarCambios.Enabled = True
            End If
        End If

    End Sub

    Private Sub ucAutGruposYUsuarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cargando = False
    End Sub

    Private Sub lbUsuarios_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbUsuarios.SelectedIndexChanged
        ' Maps the selected row to its user key so that the user actions act on that user.
        If Cargando = False Then
            If lbUsuarios.SelectedIndex >= 0 Then
                tbUsuario.Text = ArrUsuarios(lbUsuarios.SelectedIndex)
            End If
        End If
    End Sub
#End Region


#Region "Borar Autorizaciones del Arbol y Grabar"
    Private Sub btnAplicarCambios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicarCambios.Click
        Dim tnNodo As TreeNode

        Me.Cursor = Cursors.WaitCursor

        ProgressBar1.Minimum = 0
        ' GetNodeCount(True) counts every node in every subtree, not only the roots.
        ProgressBar1.Maximum = TreeView1.GetNodeCount(True)
        ProgressBar1.Value = 0

        ' Controls are disabled during the save so the group cannot change and alter tbGrupo while
        ' rows are being written.
        HabilitarControles(False)
        btnAplicarCambios.Enabled = False

        For Each tnNodo In TreeView1.Nodes
            RegrabarAutorizacionesDelArbol(tnNodo)
        Next

        ProgressBar1.Value = ProgressBar1.Maximum
        HabilitarControles(True)
        btnAplicarCambios.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' For each child node, writes one row with the group key, the option key from Tag and the
    ''' checked state, then recurses into that child. Rows are therefore written in tree order, and
    ''' the node passed in is not written itself. DoEvents keeps the window repainting between
    ''' writes.
    ''' </summary>
    Private Sub RegrabarAutorizacionesDelArbol(ByVal Nodo As TreeNode)
        Dim Dr As SqlClient.SqlDataReader = Nothing

        For Each NodoHijo As TreeNode In Nodo.Nodes

            Dr = oMantAutorizaciones.RegrabarAutorizaciones(BaseDeDatos, Servidor, tbGrupo.Text, NodoHijo.Tag, NodoHijo.Checked)

            If Dr.HasRows Then
                Dr.Read()
                If Dr.Item("Resultado") = "NOK" Then
                    MsgBox("Ocurrio un error al registrar las autorizaciones del grupo: " & lbGrupos.Text & " Llave: " & NodoHijo.Tag & " Notifique a su administrador de sistemas.", MsgBoxStyle.Exclamation, "ERROR AL REGISTRAR AUTORIZACIONES")
                End If
            End If
            Dr.Close()

            RegrabarAutorizacionesDelArbol(NodoHijo)
            System.Windows.Forms.Application.DoEvents()


        Next
    End Sub

    ''' <summary>
    ''' btnAplicarCambios is not in this list, so callers set it separately.
    ''' </summary>
    Private Sub HabilitarControles(ByVal Habilitar As Boolean)
        lbGrupos.Enabled = Habilitar
        btnAgregarGrupo.Enabled = Habilitar
        btnEliminarGrupo.Enabled = Habilitar
        lbUsuarios.Enabled = Habilitar
        btnAgregarUsuario.Enabled = Habilitar
        btnModificarUsuario.Enabled = Habilitar
        btnEliminarUsuario.Enabled = Habilitar
        btnResetearPassword.Enabled = Habilitar
        btnAsignarPassword.Enabled = Habilitar
        TreeView1.Enabled = Habilitar

    End Sub

#End Region

    Private Sub btnModificarUsuario_Click(sender As System.Object, e As System.EventArgs) Handles btnModificarUsuario.Click
        Dim Dr As SqlClient.SqlDataReader = Nothing

        ' Compares the text with a number by implicit conversion. "0", set when the group changes,
        ' means no user is selected, so nothing happens.
        If tbUsuario.Text > 0 Then
            Dr = oMantUsuarios.DatosUsuario(BaseDeDatos, Servidor, tbUsuario.Text)

            If Dr.HasRows Then
                Dr.Read()
                Dim oFrmUsuarios As New frmUsuarios

                With oFrmUsuarios


                    ' Fills the dialog with the displayed profile and the stored name and
                    ' location, then opens it in "M" mode for editing.
                    .tbUsuario.Text = lbUsuarios.Text.Trim
                    .tbNombre.Text = Dr.Item("Nombre").ToString.Trim
                    .tbUbicacion.Text = Dr.Item("Ubicacion").ToString.Trim
                    .Grupo = tbGrupo.Text
                    .Usuario = tbUsuario.Text
                    .TipoDeProceso = "M"
                    .ShowDialog(Me)

                End With
                oFrmUsuarios.Dispose()
                LlenarListaDeUsuarios()

            End If
            Dr.Close()
        End If

    End Sub

    Private Sub btnResetearPassword_Click(sender As System.Object, e As System.EventArgs) Handles btnResetearPassword.Click
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim fResp As String = ""
        If Len(lbUsuarios.Text.Trim) > 0 Then
            ' The same protected user as in btnEliminarUsuario; Exit Sub skips the confirmation.
            If lbUsuarios.Text.Trim = "Administrador" Then
                MsgBox("No se permite resetear este usuario", MsgBoxStyle.Critical, "USUARIO DE ADMINISTRADORES")
                Exit Sub
            End If

            fResp = MsgBox("La contraseña de: " & lbUsuarios.Text.Trim & " será reseteada." & vbCrLf & vbCrLf & _
                        "Desea continuar con el proceso...?", _
                        MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "RESETEAR CONTRASEÑA")

            If fResp = vbYes Then
                ' Identifies the user by the keys in tbUsuario and tbGrupo. Only a "NOK" row shows
                ' a message.
                Dr = oMantUsuarios.ResetearContraseña(pBaseDeDatos, pServidor, tbUsuario.Text, tbGrupo.Text)
                If Dr.HasRows Then
                    Dr.Read()
                    If Dr.Item("Resultado") = "NOK" Then
                        MsgBox("Ocurrio un error al resetear la contraseña del usuario. Notifique a su administrador de sistemas.", _
                                MsgBoxStyle.Exclamation, "ERROR AL RESETEAR USUARIO")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the current group and user keys. The user list is not reloaded, because no displayed
    ''' text changes.
    ''' </summary>
    Private Sub btnAsignarPassword_Click(sender As Object, e As EventArgs) Handles btnAsignarPassword.Click
        Dim oFrmPassword As New frmAsignarPassword

        With oFrmPassword
            .Grupo = tbGrupo.Text
            .Usuario = tbUsuario.Text.Trim
            .ShowDialog(Me)
        End With
        oFrmPassword.Dispose()

    End Sub
End Class
