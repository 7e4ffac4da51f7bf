''' <summary>
''' Porcentajes de listas de precios (aviMantPorcGenerales) desde el menú: alta y cambio con el signo
''' aplicado al porcentaje, búsqueda con el diálogo de búsqueda, cambio cancelado y grabado, baja rechazada y hecha;
''' la lista 0, un número inexistente y una descripción vacía o en blanco se rechazan.
''' </summary>
Public Class aviMantPorcGenerales

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        ' The random suffix makes the description unique, so the first match in the search dialog
        ' is this list.
        Dim Descripcion = "Lista " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' List 0 is added only if it does not already exist.
        ValorDe("Insert ignore into AVI015PLP (Lista, Descripcion) values (0, 'Lista base')")

        Dim uc = AbrirDesdeElMenu("Catálogos", "Porcentajes de listas de precios")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", Descripcion)
        Escribir(uc, "txtPorcentaje", "5")
        Escribir(uc, "cmbSigno", "-")
        Pulsar(uc, "btnAceptar")
        Assert.Matches("^Se ha creado la lista \[\d+\] correctamente\.$", Mensajes.Last())
        ' Splitting "Se ha creado la lista [12] correctamente." on '[' and ']' leaves the number
        ' at index 1.
        Dim Numero = CInt(Mensajes.Last().Split("["c, "]"c)(1))
        Assert.Equal(-5D, CDec(ValorDe("Select Porcentaje from AVI015PLP where Lista = @p0", Numero)))

        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtListaDePrecios").Text)
        Assert.Equal("-5.00", Ctl(Of TextBox)(uc, "txtPorcentaje").Text)
        Assert.Equal("-", Ctl(Of ComboBox)(uc, "cmbSigno").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", "Otra")
        ' Cancel restores the saved description on screen.
        Pulsar(uc, "btnCancelar")
        Assert.Equal(Descripcion, Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", Descripcion & " M")
        ' The sign stays "-", so 7.5 is stored as -7.5.
        Escribir(uc, "txtPorcentaje", "7.5")
        Pulsar(uc, "btnAceptar")
        Assert.Equal(Descripcion & " M", ValorDe("Select Descripcion from AVI015PLP where Lista = @p0", Numero))
        Assert.Equal(-7.5D, CDec(ValorDe("Select Porcentaje from AVI015PLP where Lista = @p0", Numero)))

        ' The list is loaded again before the delete attempts.
        Escribir(uc, "txtListaDePrecios", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        ' The first delete is answered No and the row remains. The second delete has no queued
        ' answer and removes the row.
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnBorrar")
        Assert.NotNull(ValorDe("Select Descripcion from AVI015PLP where Lista = @p0", Numero))
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI015PLP where Lista = @p0", Numero))
    End Sub

    <Fact>
    Public Sub RechazaListaCeroInexistenteYDescripcionVacia()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Porcentajes de listas de precios")
        ' An untouched number and an empty one each give the same message; 999999999 is taken as a
        ' list that does not exist.
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "txtListaDePrecios", "")
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "txtListaDePrecios", "999999999")
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        ' An empty description gives "Debe especificar un documento", but a blank one reaches the
        ' save and gives the save error. The five messages follow the five accepts in order.
        Escribir(uc, "txtDescripcion", "   ")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Debe digitar un código de documento", "Debe digitar un código de documento", "El registro no existe.", "Debe especificar un documento",
                      "Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema."}, Mensajes)
    End Sub
End Class
