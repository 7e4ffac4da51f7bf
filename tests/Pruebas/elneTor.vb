''' <summary>
''' Catálogo de impuestos (elneTor) desde el menú: alta, búsqueda con el diálogo de búsqueda,
''' cambio y baja; el tipo se guarda como R (Retenido) o T (Trasladado); los datos incompletos y las
''' llaves inexistentes se rechazan; Cancelar y contestar No al borrar conservan lo guardado.
''' </summary>
Public Class elneTor

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        ' Eight hex digits of a new GUID make the name unique, so the search finds this record and
        ' repeated runs do not collide.
        Dim Nombre = "IMP " & Guid.NewGuid().ToString("N").Substring(0, 8)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Impuestos")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "cmbTipoDeImpuesto", "Retenido")
        Escribir(uc, "txtImpuesto", Nombre)
        Escribir(uc, "txtDescripcion", "Retención")
        Escribir(uc, "txtPorcentaje", "10.5")
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el numero: ", Mensajes.Last())
        ' The number is the eighth word of the message: "El registro se grabo con el numero: 57"
        ' splits into El, registro, se, grabo, con, el, numero: and 57, so index 7 gives 57.
        Dim Numero = CInt(Mensajes.Last().Split(" "c)(7))
        ' Choosing Retenido in the combo is stored as the single letter R.
        Assert.Equal("R", ValorDe("Select [Tipo de impuesto] from AVI015IMP where Llave = @p0", Numero))

        ' The handler is registered before btnBuscar is pressed, since that press opens the search
        ' dialog.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Nombre)
                Pulsar(f, "btnBuscar")
                ' Takes the first result, relying on the unique name to put this record there.
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        Assert.Equal("Retenido", Ctl(Of ComboBox)(uc, "cmbTipoDeImpuesto").Text)
        Assert.Equal("10.5", Ctl(Of TextBox)(uc, "txtPorcentaje").Text)

        ' Con el nombre de un impuesto del SAT toma su clave, y con otro nombre se queda sin ella.
        Pulsar(uc, "btnModificar")
        Escribir(uc, "cmbTipoDeImpuesto", "Trasladado")
        Escribir(uc, "txtImpuesto", "IEPS")
        Escribir(uc, "txtPorcentaje", "16")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro [" & Numero & "] se actualizo correctamente.", Mensajes.Last())
        Assert.Equal("T", ValorDe("Select [Tipo de impuesto] from AVI015IMP where Llave = @p0", Numero))
        Assert.Equal(16.0, ValorDe("Select Porcentaje from AVI015IMP where Llave = @p0", Numero))
        Assert.Equal("003", ValorDe("Select ClaveImpuesto from AVI015IMP where Llave = @p0", Numero))
        ' Reloads the record by its number, so the second change starts from what was just saved.
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtImpuesto", Nombre)
        Pulsar(uc, "btnAceptar")
        Assert.Null(ValorDe("Select ClaveImpuesto from AVI015IMP where Llave = @p0", Numero))

        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        Assert.Null(ValorDe("Select Impuesto from AVI015IMP where Llave = @p0", Numero))
    End Sub

    <Fact>
    Public Sub RechazaLlavesInexistentesYDatosIncompletos()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Impuestos")
        ' Accepting with no number gives the first expected message, about the missing document
        ' code.
        Pulsar(uc, "btnAceptar")
        ' One above the largest key (1 on an empty table) is a key that does not exist yet.
        Escribir(uc, "txtNumero", CStr(ValorDe("Select COALESCE(MAX(Llave), 0) + 1 from AVI015IMP")))
        Pulsar(uc, "btnAceptar")

        Pulsar(uc, "btnNuevo")
        ' Each accept below is rejected for the first field still missing: type, then name, then
        ' percentage.
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "cmbTipoDeImpuesto", "Trasladado")
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "txtImpuesto", "IVA")
        Escribir(uc, "txtPorcentaje", "")
        Pulsar(uc, "btnAceptar")
        ' The exact list checks that each rejected accept raised exactly one message, in this
        ' order.
        Assert.Equal({"Debe digitar un código de documento", "El registro no existe.", "Debe seleccionar un tipo de impuesto.",
                      "Debe especificar un nombre de impuesto. Ej: IVA, ISR, ISPT. etc.", "Debe especificar un porcentaje de impuesto"}, Mensajes)
        ' After the last rejection the name box is still enabled, so the form stays in edit mode.
        Assert.True(Ctl(Of TextBox)(uc, "txtImpuesto").Enabled)
    End Sub

    <Fact>
    Public Sub CancelarYNoBorrarConservanElRegistro()
        Dim Nombre = "IMP " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The record goes straight into the table, as T with 8 percent, so only the form's cancel
        ' and delete paths are exercised; its key is read back through the unique name.
        ValorDe("INSERT INTO AVI015IMP ([Tipo de impuesto], Impuesto, Porcentaje) VALUES ('T', @p0, 8)", Nombre)
        Dim Numero = CInt(ValorDe("Select Llave from AVI015IMP where Impuesto = @p0", Nombre))

        Dim uc = AbrirDesdeElMenu("Catálogos", "Impuestos")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtImpuesto", "OTRO")
        Pulsar(uc, "btnCancelar")
        Assert.Equal(Nombre, Ctl(Of TextBox)(uc, "txtImpuesto").Text)

        ' The No is queued before the press, for the delete confirmation that press raises.
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnBorrar")
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Visible)
        Assert.Equal(Nombre, ValorDe("Select Impuesto from AVI015IMP where Llave = @p0", Numero))
    End Sub
End Class
