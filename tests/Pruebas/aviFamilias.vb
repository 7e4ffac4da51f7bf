''' <summary>
''' Catálogo de familias (aviFamilias) desde el menú: cada familia pertenece al departamento que se
''' elige en el combo; alta, búsqueda con el diálogo de búsqueda, cambio y baja, y los errores al guardar.
''' </summary>
Public Class aviFamilias

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        Dim Descripcion = "Familia " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Departamento = NuevoDepartamento()
        ' La misma descripción en otro departamento no debe aparecer en la búsqueda.
        ValorDe("INSERT INTO AVI008FAM (Departamento, Descripcion) VALUES (@p0, @p1)", NuevoDepartamento(), Descripcion)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Familias")
        Elegir(uc, Departamento)
        Pulsar(uc, "btnNuevo")
        ' Mientras se da de alta no se busca: lo elegido se grabaría como una familia nueva.
        Assert.False(Ctl(Of Button)(uc, "btnBuscar").Enabled)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Debe especificar una descripcion para la familia", Mensajes.Last())
        Escribir(uc, "txtDescripcion", Descripcion)
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("La familia de productos ha sido registrada con el número [", Mensajes.Last())
        Dim Numero = CInt(Mensajes.Last().Split("["c, "]"c)(1))
        Assert.True(uc.IsDisposed)
        Assert.Equal(Departamento, ValorDe("Select Departamento from AVI008FAM where Familia = @p0", Numero))

        ' La guardó otro usuario; el cambio queda a nombre del usuario del programa.
        ValorDe("UPDATE AVI008FAM SET Usuario = 'OTRO' WHERE Familia = @p0", Numero)
        uc = AbrirDesdeElMenu("Catálogos", "Familias")
        Elegir(uc, Departamento)
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Assert.Equal(1, Ctl(Of ListBox)(f, "ListBox1").Items.Count)
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        ' Con la familia a la vista su número ya no se cambia: Borrar y Modificar usan el de la que se ve.
        Assert.False(Ctl(Of TextBox)(uc, "txtNumero").Enabled)
        Assert.Equal("OTRO", Ctl(Of TextBox)(uc, "txtUsuario").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", Descripcion & " M")
        Pulsar(uc, "btnAceptar")
        Assert.True(uc.IsDisposed)
        Assert.Equal(Descripcion & " M", ValorDe("Select Descripcion from AVI008FAM where Familia = @p0", Numero))
        Assert.Equal("Administrador", ValorDe("Select Usuario from AVI008FAM where Familia = @p0", Numero))

        ' Abierto para modificar una familia, tampoco se busca: Aceptar grabaría lo elegido sobre otra familia.
        uc = AbrirDesdeElMenu("Catálogos", "Familias")
        With CType(uc, Global.aviFamilias.ucFamilias)
            .Nivel1 = Departamento
            .Registro = Numero
            .ProcesoDeOperacion = 3
            .InicializarControl()
        End With
        Assert.Equal(Descripcion & " M", Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.False(Ctl(Of Button)(uc, "btnBuscar").Enabled)

        uc = AbrirDesdeElMenu("Catálogos", "Familias")
        Elegir(uc, Departamento)
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI008FAM where Familia = @p0", Numero))
    End Sub

    <Fact>
    Public Sub UnaFamiliaSoloSeEncuentraEnSuDepartamento()
        Dim Departamento = NuevoDepartamento(), Otro = NuevoDepartamento()
        ValorDe("INSERT INTO AVI008FAM (Departamento, Descripcion) VALUES (@p0, 'PANTALONES')", Departamento)
        Dim Numero = ValorDe("Select MAX(Familia) from AVI008FAM where Departamento = @p0", Departamento)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Familias")
        Elegir(uc, Otro)
        ' El número sólo admite cifras; una letra pegada no es un número de familia y no hace caer el control.
        Dim Letra As New KeyPressEventArgs("x"c)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Of TextBox)(uc, "txtNumero"), {Letra})
        Assert.True(Letra.Handled)
        Escribir(uc, "txtNumero", "A")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"No se ha encontrado la familia solicitada."}, Mensajes)

        Elegir(uc, Departamento)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("PANTALONES", Ctl(Of TextBox)(uc, "txtDescripcion").Text)
    End Sub

    <Fact>
    Public Sub SiNoSePuedeModificarLaFamiliaSeQuedaAbierta()
        Dim Departamento = NuevoDepartamento()
        ValorDe("INSERT INTO AVI008FAM (Departamento, Descripcion) VALUES (@p0, 'CAMISAS')", Departamento)
        Dim Numero = ValorDe("Select MAX(Familia) from AVI008FAM where Departamento = @p0", Departamento)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Familias")
        Elegir(uc, Departamento)
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", "CAMISAS DE VESTIR")
        ' Otro usuario la borra mientras se modifica.
        ValorDe("DELETE FROM AVI008FAM WHERE Familia = @p0", Numero)
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Ha ocurrido un error al actualizar la familia de productos. Notifique a su administrador del sistema."}, Mensajes)
        Assert.False(uc.IsDisposed)
    End Sub

    ''' <summary>Un departamento nuevo con una descripción única; devuelve su número.</summary>
    Private Function NuevoDepartamento() As Integer
        Dim Descripcion = "Depto " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ValorDe("INSERT INTO AVI007DEP (Descripcion) VALUES (@p0)", Descripcion)
        Return CInt(ValorDe("Select Departamento from AVI007DEP where Descripcion = @p0", Descripcion))
    End Function

    ''' <summary>Elige en el combo de departamentos el del número dado, como una persona: si está habilitado.</summary>
    Private Sub Elegir(uc As Control, Departamento As Integer)
        Assert.True(Ctl(Of ComboBox)(uc, "cmbDepartamento").Enabled)
        Ctl(Of ComboBox)(uc, "cmbDepartamento").SelectedItem = ValorDe("Select Descripcion from AVI007DEP where Departamento = @p0", Departamento)
        Inactivo()
    End Sub
End Class
