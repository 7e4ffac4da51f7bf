''' <summary>
''' Catálogo de tallas (aviTallas) desde el menú: alta, búsqueda con el diálogo de búsqueda,
''' cambio y baja; una descripción vacía y un número vacío se rechazan.
''' </summary>
Public Class aviTallas

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        Dim Descripcion = "Talla " & Guid.NewGuid().ToString("N").Substring(0, 8)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Tallas")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", Descripcion)
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el numero ", Mensajes.Last())
        Dim Numero = CInt(Mensajes.Last().Split(" "c).Last())
        Assert.True(uc.IsDisposed)

        uc = AbrirDesdeElMenu("Catálogos", "Tallas")
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        Assert.Equal(Descripcion, Ctl(Of TextBox)(uc, "txtDescripcion").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", Descripcion & " M")
        Pulsar(uc, "btnAceptar")
        Assert.Equal(Descripcion & " M", ValorDe("Select Descripcion from AVI046TAL where Talla = @p0", Numero))

        uc = AbrirDesdeElMenu("Catálogos", "Tallas")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI046TAL where Talla = @p0", Numero))
    End Sub

    <Fact>
    Public Sub RechazaLaDescripcionVaciaYElNumeroVacio()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Tallas")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Debe especificar un documento"}, Mensajes)
        Assert.False(uc.IsDisposed)

        ' El número borrado y Enter (que no pasa por la validación al salir de la caja).
        Pulsar(uc, "btnCancelar")
        Escribir(uc, "txtNumero", "")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Debe digitar un código de documento", Mensajes.Last())
    End Sub
End Class
