''' <summary>
''' Catálogo de colores (aviColores) desde el menú: alta con color abreviado, búsqueda con el diálogo de
''' búsqueda, cambio y baja; Cancelar relee el color de la base de datos y un color que ya no existe no se borra.
''' </summary>
Public Class aviColores

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        ' The random eight-character suffix makes the description unique, so the search in the
        ' dialog finds this color as its first row.
        Dim Descripcion = "Color " & Guid.NewGuid().ToString("N").Substring(0, 8)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Colores")
        Pulsar(uc, "btnNuevo")
        Assert.True(Ctl(Of TextBox)(uc, "txtColorAbreviado").Enabled)
        Escribir(uc, "txtDescripcion", Descripcion)
        Escribir(uc, "txtColorAbreviado", "AZM")
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el numero ", Mensajes.Last())
        ' The new number is the last word of the confirmation message; for example, "El registro
        ' se grabo con el numero 42" gives 42.
        Dim Numero = CInt(Mensajes.Last().Split(" "c).Last())
        Assert.True(uc.IsDisposed)

        uc = AbrirDesdeElMenu("Catálogos", "Colores")
        ' The handler is registered before Buscar is pressed, because the dialog opens during that
        ' press and the handler drives it from inside.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        Assert.Equal("AZM", Ctl(Of TextBox)(uc, "txtColorAbreviado").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", Descripcion & " M")
        Escribir(uc, "txtColorAbreviado", "AZO")
        Pulsar(uc, "btnAceptar")
        ' The query matches on both number and new description, so it returns a value only when
        ' the modification saved both fields.
        Assert.Equal("AZO", ValorDe("Select [Color Abreviado] from AVI039COL where Color = @p0 and Descripcion = @p1", Numero, Descripcion & " M"))

        uc = AbrirDesdeElMenu("Catálogos", "Colores")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI039COL where Color = @p0", Numero))
    End Sub

    <Fact>
    Public Sub CancelarReleeElColorYUnColorQueYaNoExisteNoSeBorra()
        ' The number is taken as max(Color) right after the insert, so it depends on no other
        ' insert happening in between.
        ValorDe("Insert into AVI039COL (Descripcion, [Color Abreviado]) values ('Verde', 'VRD')")
        Dim Numero = CInt(ValorDe("Select max(Color) from AVI039COL"))

        Dim uc = AbrirDesdeElMenu("Catálogos", "Colores")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", "Sin grabar")
        ' The row changes in the database after editing has started, so the text after Cancelar
        ' can only come from rereading the database.
        ValorDe("Update AVI039COL set Descripcion = 'Verde limón' where Color = @p0", Numero)
        Pulsar(uc, "btnCancelar")
        Assert.Equal("Verde limón", Ctl(Of TextBox)(uc, "txtDescripcion").Text)

        ' The row is removed behind the control's back, so Borrar must fail with the error message
        ' and leave the control open.
        ValorDe("Delete from AVI039COL where Color = @p0", Numero)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", Mensajes.Last())
        Assert.False(uc.IsDisposed)
    End Sub
End Class
