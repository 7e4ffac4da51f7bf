''' <summary>
''' Catálogo de departamentos (aviDepartamentos) desde el menú: alta con observaciones, búsqueda con
''' el diálogo de búsqueda, cambio y baja; Cancelar descarta lo escrito; los mensajes de error.
''' </summary>
Public Class aviDepartamentos

    Private Function Alta(Descripcion As String, Observaciones As String) As Integer
        Dim uc = AbrirDesdeElMenu("Catálogos", "Departamentos")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", Descripcion)
        Escribir(uc, "txtObservaciones", Observaciones)
        Pulsar(uc, "btnAceptar")
        ' A successful add is expected to close the control, so each call to Alta opens a fresh
        ' one from the menu.
        Assert.True(uc.IsDisposed)
        ' The new department number is read as the last space-separated word of the latest
        ' message; a message ending in "42" yields 42, and CInt throws if that word is not
        ' numeric.
        Return CInt(Mensajes.Last().Split(" "c).Last())
    End Function

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        ' Eight upper-case hex characters from a new Guid keep the description distinct from
        ' earlier runs, which the search below relies on.
        Dim Descripcion = "DEPTO " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim Numero = Alta(Descripcion, "PRIMERA NOTA")
        Assert.Equal("PRIMERA NOTA", ValorDe("Select Observaciones from AVI007DEP where Departamento = @p0", Numero))

        Dim uc = AbrirDesdeElMenu("Catálogos", "Departamentos")
        ' The handler is registered before btnBuscar is pressed, because the search dialog opens
        ' during that click and must be driven there.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                ' Picking the first list entry assumes the unique description puts this department
                ' at the top of the results.
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        Assert.Equal("PRIMERA NOTA", Ctl(Of TextBox)(uc, "txtObservaciones").Text)

        ' The edit path is modify, type, then accept, and it is checked both in the message and in
        ' the table.
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtObservaciones", "SEGUNDA NOTA")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro [" & Numero & "] se actualizo correctamente.", Mensajes.Last())
        Assert.Equal("SEGUNDA NOTA", ValorDe("Select Observaciones from AVI007DEP where Departamento = @p0", Numero))

        ' The delete runs from a newly opened control, with the record loaded by typing its number
        ' and pressing Aceptar.
        uc = AbrirDesdeElMenu("Catálogos", "Departamentos")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        ' Nothing comes back once no row matches the number.
        Assert.Null(ValorDe("Select Descripcion from AVI007DEP where Departamento = @p0", Numero))
    End Sub

    <Fact>
    Public Sub CancelarDescartaLoEscritoYNoLoPasaAUnaAlta()
        Dim Numero = Alta("DEPTO CON NOTA", "NOTA GUARDADA")

        Dim uc = AbrirDesdeElMenu("Catálogos", "Departamentos")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtObservaciones", "NOTA SIN GRABAR")
        ' The first Cancelar leaves edit mode and puts back the stored observations.
        Pulsar(uc, "btnCancelar")
        Assert.Equal("NOTA GUARDADA", Ctl(Of TextBox)(uc, "txtObservaciones").Text)

        ' Tras cancelar la consulta, una alta no se lleva las observaciones del departamento anterior.
        Pulsar(uc, "btnCancelar")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", "DEPTO SIN NOTA")
        Pulsar(uc, "btnAceptar")
        Dim Nuevo = CInt(Mensajes.Last().Split(" "c).Last())
        ' An empty string, not Nothing, is expected: the row exists and its observations were
        ' saved empty.
        Assert.Equal("", ValorDe("Select Observaciones from AVI007DEP where Departamento = @p0", Nuevo))
    End Sub

    <Fact>
    Public Sub AvisaLoQueNoSePuedeConsultarGrabarNiBorrar()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Departamentos")
        Pulsar(uc, "btnAceptar")
        ' El número borrado y Enter (que no pasa por la validación al salir de la caja).
        Escribir(uc, "txtNumero", "")
        Pulsar(uc, "btnAceptar")
        ' Adding 1000 to the highest number gives one that cannot exist, for example 57 becomes
        ' 1057; coalesce gives 1000 on an empty table.
        Escribir(uc, "txtNumero", CStr(ValorDe("Select coalesce(max(Departamento), 0) + 1000 from AVI007DEP")))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        ' Each of the four attempts adds exactly one message, in this order.
        Assert.Equal({"Debe digitar un código de documento", "Debe digitar un código de documento", "El registro no existe.", "Debe especificar un documento"}, Mensajes)

        ' El departamento desaparece entre la consulta y la baja: el control avisa y sigue abierto.
        Dim Numero = Alta("DEPTO QUE DESAPARECE", "")
        uc = AbrirDesdeElMenu("Catálogos", "Departamentos")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        ' The row is deleted directly in the database, behind the loaded control.
        ValorDe("Delete from AVI007DEP where Departamento = @p0", Numero)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", Mensajes.Last())
        Assert.False(uc.IsDisposed)

        ' Un departamento con familias no se borra, y se dice por qué.
        Numero = Alta("DEPTO CON FAMILIAS", "")
        ' A family row that references the department blocks its deletion.
        ValorDe("INSERT INTO AVI008FAM (Departamento, Descripcion) VALUES (@p0, 'CAMISAS')", Numero)
        uc = AbrirDesdeElMenu("Catálogos", "Departamentos")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        ' Only the start of the message is fixed, so any text after it is allowed.
        Assert.StartsWith("El registro tiene relacion con otras tablas.", Mensajes.Last())
        Assert.Equal("DEPTO CON FAMILIAS", ValorDe("Select Descripcion from AVI007DEP where Departamento = @p0", Numero))
    End Sub
End Class
