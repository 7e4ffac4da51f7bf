''' <summary>
''' Catálogo de presentaciones (aviPresentaciones) desde el menú: alta con sus cuatro permisos, búsqueda con el
''' diálogo de búsqueda, cambio y baja (contestar No al borrar la conserva); números vacíos o que no existen.
''' </summary>
Public Class aviPresentaciones

    ''' <summary>
    ''' The four permission flags are read as one string, one digit each, in the order fracciones,
    ''' cantidad, importe, descripcion. For example, checking fracciones and importe gives "1010".
    ''' </summary>
    Private Const Permisos = "Select concat([Permite fracciones], [Permitir cambiar cantidad de producto], [Permitir cambiar importe del producto], [Permitir cambiar descripcion del producto]) from AVI009PRE where Presentacion = @p0"

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        Dim Descripcion = "Presentación " & Guid.NewGuid().ToString("N").Substring(0, 8)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Presentaciones")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", Descripcion)
        Ctl(Of CheckBox)(uc, "chkFracciones").Checked = True
        Ctl(Of CheckBox)(uc, "chkImporte").Checked = True
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el numero ", Mensajes.Last())
        ' The new record's number is the last word of the confirmation message.
        Dim Numero = CInt(Mensajes.Last().Split(" "c).Last())
        Assert.True(uc.IsDisposed)
        Assert.Equal("1010", ValorDe(Permisos, Numero))

        uc = AbrirDesdeElMenu("Catálogos", "Presentaciones")
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        ' After a search, each check box's Text shows "Si" or "No", matching the stored digits
        ' 1010.
        Assert.Equal({"Si", "No", "Si", "No"}, {"chkFracciones", "chkCantidad", "chkImporte", "chkDescripcion"}.Select(Function(n) Ctl(Of CheckBox)(uc, n).Text))

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", Descripcion & " M")
        Ctl(Of CheckBox)(uc, "chkFracciones").Checked = False
        Ctl(Of CheckBox)(uc, "chkDescripcion").Checked = True
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro [" & Numero & "] se actualizo correctamente.", Mensajes.Last())
        ' Unchecking fracciones and checking descripcion turns the stored digits 1,0,1,0 into
        ' 0,0,1,1.
        Assert.Equal("0011", ValorDe(Permisos, Numero))
        Assert.Equal(Descripcion & " M", ValorDe("Select Descripcion from AVI009PRE where Presentacion = @p0", Numero))

        uc = AbrirDesdeElMenu("Catálogos", "Presentaciones")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        ' The queued No answers the confirmation of the first Borrar, so the record survives and
        ' the button stays enabled. The second press, with no No queued, deletes it.
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnBorrar")
        Assert.True(Ctl(Of Button)(uc, "btnBorrar").Enabled)
        Assert.NotNull(ValorDe("Select Descripcion from AVI009PRE where Presentacion = @p0", Numero))
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI009PRE where Presentacion = @p0", Numero))
    End Sub

    <Fact>
    Public Sub RechazaDescripcionVaciaNumeroCeroYNumeroQueNoExiste()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Presentaciones")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        ' An empty description must produce exactly this one message and must leave the control
        ' open.
        Assert.Equal({"Debe especificar un documento"}, Mensajes)
        Assert.False(uc.IsDisposed)

        Pulsar(uc, "btnCancelar")
        Pulsar(uc, "btnAceptar")
        ' El número borrado y Enter (que no pasa por la validación al salir de la caja).
        Escribir(uc, "txtNumero", "")
        Pulsar(uc, "btnAceptar")
        ' Adding 1 to the highest number gives a number that does not exist; coalesce makes it 1
        ' when the table is empty.
        Escribir(uc, "txtNumero", CStr(CInt(ValorDe("Select coalesce(max(Presentacion), 0) + 1 from AVI009PRE"))))
        Pulsar(uc, "btnAceptar")
        ' The number left by the cancel and the blank number each give "Debe digitar un código de
        ' documento"; the number that does not exist gives "El registro no existe."
        Assert.Equal({"Debe especificar un documento", "Debe digitar un código de documento", "Debe digitar un código de documento", "El registro no existe."}, Mensajes)
        Assert.True(Ctl(Of TextBox)(uc, "txtNumero").Enabled)
    End Sub
End Class
