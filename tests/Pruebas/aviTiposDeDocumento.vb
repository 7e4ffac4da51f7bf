''' <summary>
''' Catálogo de tipos de documento (aviTiposDeDocumento) desde el menú: alta, búsqueda con el
''' diálogo de búsqueda, cambio y baja; lo que conserva el registro y los avisos de datos que faltan.
''' </summary>
Public Class aviTiposDeDocumento

    ''' <summary>
    ''' Creates a record through the form and returns the still-open control with the number taken
    ''' from the confirmation message.
    ''' </summary>
    Private Function Alta(Descripcion As String) As (uc As Control, Numero As Integer)
        Dim uc = AbrirDesdeElMenu("Catálogos", "Tipos de documento")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", Descripcion)
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el numero ", Mensajes.Last())
        ' Takes the last space-separated word, e.g. "El registro se grabo con el numero 37" gives
        ' 37.
        Return (uc, CInt(Mensajes.Last().Split(" "c).Last()))
    End Function

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        ' The random eight-character suffix keeps the description unique, so the search finds only
        ' this record.
        Dim Descripcion = "Documento " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim a = Alta(Descripcion)
        Dim uc = a.uc
        ' After saving, the form resets the number to "0".
        Assert.Equal("0", Ctl(Of TextBox)(uc, "txtNumero").Text)

        ' The handler must be registered before btnBuscar because the search dialog opens inside
        ' that click.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Descripcion)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(a.Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        Assert.Equal(Descripcion, Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.Equal("Administrador", Ctl(Of TextBox)(uc, "txtUsuario").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", Descripcion & " M")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro [" & a.Numero & "] se actualizo correctamente.", Mensajes.Last())
        Assert.Equal(Descripcion & " M", ValorDe("Select Descripcion from AVI006TDD where Documento = @p0", a.Numero))

        ' Typing the number and accepting reloads the record so btnBorrar acts on it.
        Escribir(uc, "txtNumero", CStr(a.Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Descripcion from AVI006TDD where Documento = @p0", a.Numero))
    End Sub

    <Fact>
    Public Sub BorrarConNoYCancelarUnCambioConservanElRegistro()
        Dim Descripcion = "Documento " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim a = Alta(Descripcion)
        Dim uc = a.uc
        Escribir(uc, "txtNumero", CStr(a.Numero))
        Pulsar(uc, "btnAceptar")

        ' The queued No answers the delete confirmation.
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnBorrar")
        Assert.StartsWith("El registro será eliminado", Mensajes.Last())
        Assert.Equal(Descripcion, ValorDe("Select Descripcion from AVI006TDD where Documento = @p0", a.Numero))
        ' After the refused delete the record stays loaded, so Modify is still offered.
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Visible)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", "Otra")
        Pulsar(uc, "btnCancelar")
        Assert.Equal(Descripcion, Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.Equal(Descripcion, ValorDe("Select Descripcion from AVI006TDD where Documento = @p0", a.Numero))
    End Sub

    <Fact>
    Public Sub AvisaElNumeroQueFaltaOQueNoExisteYLaDescripcionVacia()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Tipos de documento")
        Pulsar(uc, "btnAceptar")
        ' The number fits in an Integer but matches no record, which produces "El registro no
        ' existe.".
        Escribir(uc, "txtNumero", "2147483000")
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        ' The three messages come from, in order: an empty number, an unknown number, and a new
        ' record without a description.
        Assert.Equal({"Debe digitar un código de documento", "El registro no existe.", "Debe especificar un documento"}, Mensajes)
        Assert.True(Ctl(Of TextBox)(uc, "txtDescripcion").Enabled)
    End Sub
End Class
