''' <summary>
''' Grupos, usuarios y autorizaciones (aviAutGruposYUsuarios), desde el menú Configuración: alta de
''' grupos (frmGrupos) y usuarios (frmUsuarios), cambio y baja de usuarios, baja de un grupo con lo suyo,
''' el árbol de autorizaciones y las contraseñas (frmAsignarPassword); el grupo Administradores y su
''' usuario Administrador no se dejan borrar.
''' </summary>
Public Class PruebasAutGruposYUsuarios

    ''' <summary>Abre la entrada del menú con el grupo y el usuario de administradores en la base.</summary>
    Private Shared Function Abrir() As Control
        ' Both seed rows use INSERT IGNORE, so an existing group 1 or user 1 is left as it is.
        ' Group and user get the fixed number 1, which NoDejaBorrarNiResetearAAdministradores
        ' queries directly.
        ValorDe("INSERT IGNORE INTO AVI004GRU (Grupo, Descripcion) VALUES (1, 'Administradores')")
        ValorDe("INSERT IGNORE INTO AVI004USU (Usuario, Grupo, Perfil) VALUES (1, 1, 'Administrador')")
        ' AbrirDesdeElMenu empties Mensajes, Respuestas and the pending dialog actions, then logs
        ' in again and closes the previous main window. That is why a test that calls Abrir a
        ' second time must fetch its controls again from the returned control.
        Return AbrirDesdeElMenu("Configuración", "Grupos y usuarios")
    End Function

    ''' <summary>Un grupo nuevo en la base, con el usuario Perfil si se da; devuelve su número.</summary>
    Private Shared Function NuevoGrupo(Descripcion As String, Optional Perfil As String = Nothing) As Integer
        ' The insert leaves Grupo to the database, and the number is read back by description.
        ' Callers therefore pass a unique name from Nombre; with a repeated description,
        ' ExecuteScalar would return whichever matching row it reads first.
        ValorDe("INSERT INTO AVI004GRU (Descripcion) VALUES (@p0)", Descripcion)
        Dim Grupo = CInt(ValorDe("SELECT Grupo FROM AVI004GRU WHERE Descripcion = @p0", Descripcion))
        ' The user row gets only its group and profile, with no Usuario value, just as the group
        ' row leaves its own key unset.
        If Perfil IsNot Nothing Then ValorDe("INSERT INTO AVI004USU (Grupo, Perfil) VALUES (@p0, @p1)", Grupo, Perfil)
        Return Grupo
    End Function

    Private Shared Function Nombre(Prefijo As String) As String
        ' The prefix is followed by the first eight hex digits of a new GUID in "N" format (no
        ' hyphens), e.g. "Grupo 3f2a9c1b". Rows from repeated runs against the same database then
        ' don't share descriptions or profiles.
        Return Prefijo & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Elige en la lista Lista el renglón Texto, como con un clic.</summary>
    Private Shared Sub Elegir(uc As Control, Lista As String, Texto As String)
        Dim lb = Ctl(Of ListBox)(uc, Lista)
        ' IndexOf returns -1 for a text that isn't listed, and setting SelectedIndex to -1 clears
        ' the selection instead of failing. Inactivo then lets the control react to the change
        ' before the test goes on.
        lb.SelectedIndex = lb.Items.IndexOf(Texto)
        Inactivo()
    End Sub

    ''' <summary>Marca o desmarca con la barra espaciadora la casilla del nodo Texto del árbol.</summary>
    Private Shared Sub Marcar(uc As Control, Texto As String)
        Dim Arbol = Ctl(Of TreeView)(uc, "TreeView1")
        ' Nodos walks the whole tree depth-first, so a caption that appears twice selects the
        ' first node found in that order.
        Arbol.SelectedNode = Nodos(Arbol.Nodes).First(Function(n) n.Text = Texto)
        ' OnKeyDown is protected, so it is invoked by reflection with Space. The tree's own
        ' keyboard handling then toggles the selected node, instead of the test setting Checked
        ' directly.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Arbol, {New KeyEventArgs(Keys.Space)})
        Inactivo()
    End Sub

    Private Shared Function Nodos(Lista As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Each node is followed by all its descendants (pre-order). Roots A (children B, C) and D
        ' yield A, B, C, D.
        Return Lista.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(Nodos(n.Nodes)))
    End Function

    <Fact>
    Public Sub AgregaUnGrupo()
        Dim Descripcion = Nombre("Grupo ")
        Dim uc = Abrir()
        Assert.Equal("Administradores", Ctl(Of ListBox)(uc, "lbGrupos").Items(0))
        Assert.Contains("Administrador", Ctl(Of ListBox)(uc, "lbUsuarios").Items.Cast(Of String)())

        ' The action is queued before the click. While frmGrupos is open as a dialog, the
        ' Vigilante timer in Ventanas finds it once it is visible and fully shown, removes the
        ' action and runs it once.
        CuandoSeAbra(Of aviAutGruposYUsuarios.frmGrupos)(
            Sub(f)
                Escribir(f, "tbDescripcion", Descripcion)
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnAgregarGrupo")
        Assert.NotNull(ValorDe("SELECT Grupo FROM AVI004GRU WHERE Descripcion = @p0", Descripcion))
        Assert.Contains(Descripcion, Ctl(Of ListBox)(uc, "lbGrupos").Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub AgregaModificaYBorraUnUsuario()
        ' OtroGrupo exists only to check, further on, that Modificar with no user chosen leaves
        ' this user in its own group.
        Dim Descripcion = Nombre("Grupo "), Perfil = Nombre("u"), OtroGrupo = Nombre("Grupo ")
        Dim Grupo = NuevoGrupo(Descripcion)
        NuevoGrupo(OtroGrupo)
        Dim uc = Abrir()
        Elegir(uc, "lbGrupos", Descripcion)
        Pulsar(uc, "btnEliminarUsuario")
        ' Exactly this one text is expected because AbrirDesdeElMenu cleared Mensajes and nothing
        ' else has shown a message yet.
        Assert.Equal({"Debe seleccionar un usuario primero"}, Mensajes)

        CuandoSeAbra(Of aviAutGruposYUsuarios.frmUsuarios)(
            Sub(f)
                Escribir(f, "tbUsuario", Perfil)
                Escribir(f, "tbNombre", "Juan Perez")
                Escribir(f, "tbUbicacion", "Caja 1")
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnAgregarUsuario")
        ' The chosen group's list holds only the new profile. The user's number is then read back
        ' by group, profile and the Ubicacion typed in the dialog.
        Assert.Equal({Perfil}, Ctl(Of ListBox)(uc, "lbUsuarios").Items.Cast(Of String)())
        Dim Usuario = CInt(ValorDe("SELECT Usuario FROM AVI004USU WHERE Grupo = @p0 AND Perfil = @p1 AND Ubicacion = 'Caja 1'", Grupo, Perfil))

        Elegir(uc, "lbUsuarios", Perfil)
        Dim Leido = ""
        ' Leido is filled inside the dialog, before the edit, to prove that the edit dialog opens
        ' with the saved name.
        CuandoSeAbra(Of aviAutGruposYUsuarios.frmUsuarios)(
            Sub(f)
                Leido = Ctl(Of TextBox)(f, "tbNombre").Text
                Escribir(f, "tbNombre", "Juan Perez Lopez")
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnModificarUsuario")
        Assert.Equal("Juan Perez", Leido)
        Assert.Equal("Juan Perez Lopez", ValorDe("SELECT Nombre FROM AVI004USU WHERE Usuario = @p0", Usuario))

        ' Elegido otro grupo y ningún usuario, Modificar no abre el usuario del grupo anterior ni lo pasa al otro.
        Elegir(uc, "lbGrupos", OtroGrupo)
        ' If the dialog opened, this action would rename the profile. If it doesn't open, the
        ' action stays queued in Acciones until the next AbrirDesdeElMenu clears it. The Grupo
        ' check below shows the user did not move.
        CuandoSeAbra(Of aviAutGruposYUsuarios.frmUsuarios)(
            Sub(f)
                Escribir(f, "tbUsuario", Perfil)
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnModificarUsuario")
        Assert.Equal(Grupo, CInt(ValorDe("SELECT Grupo FROM AVI004USU WHERE Usuario = @p0", Usuario)))
        ' The original group is chosen again so that lbUsuarios lists the profile that Elegir
        ' looks for.
        Elegir(uc, "lbGrupos", Descripcion)

        ' With Respuestas empty, the Vigilante answers each message Yes or OK. Assert.Single then
        ' counts only what the deletion showed.
        Mensajes.Clear()
        Elegir(uc, "lbUsuarios", Perfil)
        Pulsar(uc, "btnEliminarUsuario")
        Assert.Null(ValorDe("SELECT Usuario FROM AVI004USU WHERE Usuario = @p0", Usuario))
        Assert.Empty(Ctl(Of ListBox)(uc, "lbUsuarios").Items)
        Assert.Single(Mensajes)
    End Sub

    <Fact>
    Public Sub AvisaSiElUsuarioABorrarYaNoEstaEnLaBase()
        Dim Descripcion = Nombre("Grupo "), Perfil = Nombre("u")
        NuevoGrupo(Descripcion, Perfil)
        Dim uc = Abrir()
        Elegir(uc, "lbGrupos", Descripcion)
        Elegir(uc, "lbUsuarios", Perfil)
        ' The row is deleted after the user is selected on screen, so the form deletes a user that
        ' is gone. Only the last message is checked.
        ValorDe("DELETE FROM AVI004USU WHERE Perfil = @p0", Perfil)
        Pulsar(uc, "btnEliminarUsuario")
        Assert.Equal("Ocurrio un error al eliminar al usuario de la base de datos. Notifique a su administrador de sistemas.", Mensajes.Last())
    End Sub

    <Fact>
    Public Sub BorraUnGrupoConSusUsuariosYAutorizaciones()
        Dim Descripcion = Nombre("Grupo ")
        Dim Grupo = NuevoGrupo(Descripcion, Nombre("u"))
        ' One authorization row for the group makes the cascade into AVI004AUT visible.
        ValorDe("INSERT INTO AVI004AUT (Grupo, Opcion, Autorizado) VALUES (@p0, 201, TRUE)", Grupo)
        Dim uc = Abrir()
        Elegir(uc, "lbGrupos", Descripcion)

        ' The first click's message gets the queued No, so the group must survive. The second
        ' click finds the queue empty and gets the default Yes.
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnEliminarGrupo")
        Assert.NotNull(ValorDe("SELECT Grupo FROM AVI004GRU WHERE Grupo = @p0", Grupo))

        Pulsar(uc, "btnEliminarGrupo")
        Assert.Equal(2, Mensajes.Count)
        Assert.Null(ValorDe("SELECT Grupo FROM AVI004GRU WHERE Grupo = @p0", Grupo))
        ' COUNT(*) comes back as a 64-bit value, so zero is written 0L to match the type in
        ' Assert.Equal.
        Assert.Equal(0L, ValorDe("SELECT COUNT(*) FROM AVI004USU WHERE Grupo = @p0", Grupo))
        Assert.Equal(0L, ValorDe("SELECT COUNT(*) FROM AVI004AUT WHERE Grupo = @p0", Grupo))
        Assert.DoesNotContain(Descripcion, Ctl(Of ListBox)(uc, "lbGrupos").Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub NoDejaBorrarNiResetearAAdministradores()
        Dim uc = Abrir()
        Elegir(uc, "lbGrupos", "Administradores")
        Elegir(uc, "lbUsuarios", "Administrador")
        Pulsar(uc, "btnEliminarUsuario")
        Pulsar(uc, "btnResetearPassword")
        Pulsar(uc, "btnEliminarGrupo")
        ' The three refusals are expected in the order the buttons were pressed, and both rows
        ' numbered 1 must remain.
        Assert.Equal({"No se permite borrar este usuario", "No se permite resetear este usuario", "No se permite borrar este grupo"}, Mensajes)
        Assert.NotNull(ValorDe("SELECT Usuario FROM AVI004USU WHERE Usuario = 1 AND Grupo = 1"))
        Assert.NotNull(ValorDe("SELECT Grupo FROM AVI004GRU WHERE Grupo = 1"))
    End Sub

    <Fact>
    Public Sub GrabaLasAutorizacionesDelArbol()
        Dim Descripcion = Nombre("Grupo ")
        Dim Grupo = NuevoGrupo(Descripcion)
        Dim uc = Abrir()
        Elegir(uc, "lbGrupos", Descripcion)
        Dim Arbol = Ctl(Of TreeView)(uc, "TreeView1")
        Assert.False(Ctl(Of Button)(uc, "btnAplicarCambios").Enabled)

        ' La primera raíz no se deja desmarcar; marcar un nodo marca a sus hijos.
        Marcar(uc, Arbol.Nodes(0).Text)
        Assert.True(Arbol.Nodes(0).Checked)
        Marcar(uc, "Caja")
        Assert.True(Nodos(Arbol.Nodes).First(Function(n) n.Text = "Cerrar caja").Checked)
        Pulsar(uc, "btnAplicarCambios")

        ' ORDER BY inside GROUP_CONCAT gives an ascending comma list, and "AND Autorizado" keeps
        ' only granted rows. With none granted, ValorDe returns Nothing.
        Dim Autorizadas = Function() ValorDe("SELECT GROUP_CONCAT(Opcion ORDER BY Opcion) FROM AVI004AUT WHERE Grupo = @p0 AND Autorizado", Grupo)
        Assert.Equal("200,201,202,203", Autorizadas())
        Assert.False(Ctl(Of Button)(uc, "btnAplicarCambios").Enabled)

        ' Logging in again rebuilds the control, so the checks come from what was saved in the
        ' database, not from the earlier tree.
        uc = Abrir()
        Elegir(uc, "lbGrupos", Descripcion)
        Arbol = Ctl(Of TreeView)(uc, "TreeView1")
        Assert.True(Nodos(Arbol.Nodes).First(Function(n) n.Text = "Abrir caja").Checked)
        Marcar(uc, "Abrir caja")
        Pulsar(uc, "btnAplicarCambios")
        Assert.Equal("200,202,203", Autorizadas())

        ' Cada nodo se graba con una conexión que vuelve al pool: grabar el árbol otra vez no deja conexiones abiertas.
        Dim Conexiones = Function() CLng(ValorDe("SELECT COUNT(*) FROM information_schema.PROCESSLIST"))
        Dim Antes = Conexiones()
        Marcar(uc, "Abrir caja")
        Pulsar(uc, "btnAplicarCambios")
        ' The range allows the count to fall by up to 100, since other sessions may close, but to
        ' rise by at most 5 after the second save.
        Assert.InRange(Conexiones() - Antes, -100L, 5L)
    End Sub

    <Fact>
    Public Sub AsignaYReseteaLaContraseña()
        Dim Descripcion = Nombre("Grupo "), Perfil = Nombre("u")
        Dim Grupo = NuevoGrupo(Descripcion, Perfil)
        Dim uc = Abrir()
        Elegir(uc, "lbGrupos", Descripcion)
        Elegir(uc, "lbUsuarios", Perfil)
        Dim Contraseña = Function() ValorDe("SELECT Password FROM AVI004USU WHERE Perfil = @p0", Perfil)
        ' The value starts as "" rather than Nothing, so Assert.Null passes only if the action ran
        ' and read a null password after the rejected attempt.
        Dim TrasElRechazo As Object = ""

        ' Fuera del aviso del vigilante, para que éste conteste el mensaje que el diálogo muestra.
        CuandoSeAbra(Of aviAutGruposYUsuarios.frmAsignarPassword)(
            Sub(f) f.BeginInvoke(New Action(
                Sub()
                    Escribir(f, "tbPassword", "Secreto 1")
                    Escribir(f, "tbConfirmarPassword", "Secreto 2")
                    Pulsar(f, "btnAceptar")
                    ' This reads the password right after the mismatched Aceptar, to show that the
                    ' rejection saved nothing.
                    TrasElRechazo = Contraseña()
                    Escribir(f, "tbConfirmarPassword", "Secreto 1")
                    Pulsar(f, "btnAceptar")
                End Sub)))
        Pulsar(uc, "btnAsignarPassword")
        Assert.Equal({"La contraseña y su confirmacion no coinciden"}, Mensajes)
        Assert.Null(TrasElRechazo)
        Assert.Equal("Secreto 1", Contraseña())

        Pulsar(uc, "btnResetearPassword")
        ' Resetting leaves the stored Password null.
        Assert.Null(Contraseña())
    End Sub
End Class
