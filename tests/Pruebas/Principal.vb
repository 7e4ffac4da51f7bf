''' <summary>
''' El inicio del programa (Principal): la ventana de acceso compara el usuario y su contraseña con los que guarda
''' Grupos y usuarios (aviAutGruposYUsuarios); el usuario sin contraseña elige una antes de entrar; la ventana principal le muestra las
''' entradas que su grupo tiene autorizadas y pasa su nombre a los controles.
''' </summary>
Public Class PruebasPrincipal

    Private Shared ReadOnly Almacen As Integer = CInt(Configuration.ConfigurationManager.AppSettings("Almacen"))

    Private Shared Function Entradas(Principal As Principal.frmPrincipal) As String()
        Return Principal.MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().Where(Function(g) g.Available).
            SelectMany(Function(g) g.DropDownItems.OfType(Of ToolStripMenuItem)().Where(Function(e) e.Available).Select(Function(e) g.Text & " → " & e.Text)).ToArray()
    End Function

    <Fact>
    Public Sub CadaUsuarioEntraConSuContraseñaYVeLoQueSuGrupoTieneAutorizado()
        ValorDe("INSERT IGNORE INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, 'Almacen de pruebas')", Almacen)
        ValorDe("REPLACE INTO AVI004GRU (Grupo, Descripcion) VALUES (63, 'Cajeros 063')")
        ValorDe("DELETE FROM AVI004AUT WHERE Grupo = 63")
        ValorDe("INSERT INTO AVI004AUT (Grupo, Opcion, Autorizado) VALUES (63, 100, TRUE), (63, 101, FALSE), (63, 110, TRUE), (63, 200, TRUE), (63, 201, TRUE), (63, 202, TRUE)")
        ValorDe("DELETE FROM AVI004USU WHERE Perfil = 'CAJERO63'")
        ValorDe("INSERT INTO AVI004USU (Grupo, Perfil, Password) VALUES (63, 'CAJERO63', 'clave123')")

        Mensajes.Clear()
        Assert.Null(Entrar("CAJERO63", "clave"))
        Assert.Equal({"El usuario o la contraseña no son correctos."}, Mensajes)

        Dim Principal = Entrar("CAJERO63", "clave123")
        Assert.Equal({"Catálogos → Cajas", "Caja → Abrir caja", "Caja → Cerrar caja"}, Entradas(Principal))
        Principal.MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().First(Function(g) g.Text = "Catálogos").DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(e) e.Text = "Cajas").PerformClick()
        Inactivo()
        Dim uc = Principal.Controls.OfType(Of aviCajas.ucCajas)().Single()
        Ctl(Of C1.Win.C1List.C1Combo)(uc, "cboAlmacenes").Text = "Almacen de pruebas"
        Pulsar(uc, "btnNuevo")
        Ctl(Of RadioButton)(uc, "rbTicket").Checked = True
        Pulsar(uc, "btnAceptar")
        Dim Caja = CInt(Mensajes.Last().Split(" "c).Last())
        Assert.Equal("CAJERO63", ValorDe("SELECT Usuario FROM AVI003CAJ WHERE Almacen = @p0 AND Caja = @p1", Almacen, Caja))

        ' Sin contraseña (reseteada en Grupos y usuarios) elige una con la ventana de aviAutGruposYUsuarios y entra.
        ValorDe("UPDATE AVI004USU SET Password = NULL WHERE Perfil = 'CAJERO63'")
        CuandoSeAbra(Of aviAutGruposYUsuarios.frmAsignarPassword)(
            Sub(f)
                Escribir(f, "tbPassword", "nueva")
                Escribir(f, "tbConfirmarPassword", "nueva")
                Pulsar(f, "btnAceptar")
            End Sub)
        Assert.NotNull(Entrar("CAJERO63", ""))
        Assert.Equal("nueva", ValorDe("SELECT Password FROM AVI004USU WHERE Perfil = 'CAJERO63'"))

        Assert.Equal(CLng(ValorDe("SELECT COUNT(*) FROM AVI004OPC WHERE Relationship = 2")), Entradas(Entrar("Administrador", "admin")).Length)
    End Sub
End Class
