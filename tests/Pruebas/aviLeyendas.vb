''' <summary>
''' Catálogo de leyendas (aviLeyendas) desde el menú: alta con sus renglones, búsqueda con el diálogo de
''' búsqueda, cambio y baja; y las ramas de la consulta, la validación, la cancelación y el borrado.
''' </summary>
Public Class aviLeyendas

    ''' <summary>Graba una leyenda con sus renglones directamente en la base de datos; devuelve su número.</summary>
    Private Function NuevaLeyenda(Titulo As String, ParamArray Renglones() As String) As Integer
        ValorDe("Insert into AVI021LEY (Descripcion, Usuario) values (@p0, 'ADMIN')", Titulo)
        ' The new legend is taken to be the highest Leyenda. Another insert into AVI021LEY between
        ' these two statements would return the wrong number.
        Dim Numero = CInt(ValorDe("Select max(Leyenda) from AVI021LEY"))
        ' Renglon is numbered from 1 in the order the arguments are passed, so NuevaLeyenda("T",
        ' "A", "B") stores rows 1 "A" and 2 "B". With no Renglones the loop runs zero times and
        ' the legend has no rows.
        For i = 0 To Renglones.Length - 1
            ValorDe("Insert into AVI021REN (Leyenda, Renglon, Descripcion) values (@p0, @p1, @p2)", Numero, i + 1, Renglones(i))
        Next
        Return Numero
    End Function

    Private Function RenglonesGrabados(Numero As Integer) As Object
        Return ValorDe("Select group_concat(Descripcion order by Renglon separator '|') from AVI021REN where Leyenda = @p0", Numero)
    End Function

    ''' <summary>
    ''' Each call opens a fresh screen, types the number and accepts it to load the record. The
    ''' control is returned so the caller can keep pressing its buttons.
    ''' </summary>
    Private Function Consultar(Numero As Integer) As Control
        Dim uc = AbrirDesdeElMenu("Catálogos", "Leyendas")
        Escribir(uc, "txtNumero", CStr(Numero))
        Pulsar(uc, "btnAceptar")
        Return uc
    End Function

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        Dim Titulo = "Leyenda " & Guid.NewGuid().ToString("N").Substring(0, 8)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Leyendas")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtDescripcion", Titulo)
        Dim fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgDescripciones")
        fg.AddItem(New Object() {Nothing, "Gracias por su compra"})
        fg.AddItem(New Object() {Nothing, "Vuelva pronto"})
        Pulsar(uc, "btnAceptar")
        Assert.StartsWith("El registro se grabo con el numero: ", Mensajes.Last())
        ' Splitting "El registro se grabo con el numero: N" on spaces puts N at index 7 (El,
        ' registro, se, grabo, con, el, numero:, N).
        Dim Numero = CInt(Mensajes.Last().Split(" "c)(7))
        Assert.Equal("Gracias por su compra|Vuelva pronto", RenglonesGrabados(Numero))

        uc = AbrirDesdeElMenu("Catálogos", "Leyendas")
        ' The handler must be registered before btnBuscar is pressed, because that press is what
        ' opens the dialog.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Titulo)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        fg = Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgDescripciones")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtNumero").Text)
        Assert.Equal("Administrador", Ctl(Of TextBox)(uc, "txtUsuario").Text)
        ' There are three rows: the header row plus the two saved lines. fg(2, 0) is therefore the
        ' second line's number, 2.
        Assert.Equal(3, fg.Rows.Count)
        Assert.Equal({2, "Vuelva pronto"}, {fg(2, 0), fg(2, 1)})

        ' Al cambiar, los renglones se graban de nuevo tal como quedan en la rejilla, sin repetirse.
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", Titulo & " M")
        fg(2, 1) = "Vuelva pronto, amigo"
        fg.AddItem(New Object() {Nothing, "Linea tres"})
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El Leyenda [" & Numero & "] se actualizo correctamente.", Mensajes.Last())
        Assert.Equal(Titulo & " M", ValorDe("Select Descripcion from AVI021LEY where Leyenda = @p0", Numero))
        Assert.Equal("Gracias por su compra|Vuelva pronto, amigo|Linea tres", RenglonesGrabados(Numero))

        uc = Consultar(Numero)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        ' The header and, on the next line, the rows of this legend are both gone after the
        ' delete.
        Assert.Null(ValorDe("Select Descripcion from AVI021LEY where Leyenda = @p0", Numero))
        Assert.Null(RenglonesGrabados(Numero))
    End Sub

    <Fact>
    Public Sub LaConsultaAvisaSiNoExisteYCargaUnaLeyendaSinRenglones()
        Dim Numero = NuevaLeyenda("Sin renglones")
        Dim uc = AbrirDesdeElMenu("Catálogos", "Leyendas")
        ' An empty number is rejected before any lookup; Mensajes holds exactly that one message.
        Escribir(uc, "txtNumero", "")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Debe digitar un código de documento"}, Mensajes)

        ' One past the highest number just created is expected not to exist.
        uc = Consultar(Numero + 1)
        Assert.Equal({"El registro no existe."}, Mensajes)
        Assert.True(Ctl(Of TextBox)(uc, "txtNumero").Enabled)

        uc = Consultar(Numero)
        Assert.Empty(Mensajes)
        Assert.Equal("Sin renglones", Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        ' A single row means only the header row is left, with no legend lines.
        Assert.Equal(1, Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgDescripciones").Rows.Count)
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Visible)
    End Sub

    <Fact>
    Public Sub RechazaLaDescripcionVacia()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Leyendas")
        Pulsar(uc, "btnNuevo")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Debe especificar un documento"}, Mensajes)
        ' The description box stays enabled, so the screen is still in add mode after the
        ' rejection.
        Assert.True(Ctl(Of TextBox)(uc, "txtDescripcion").Enabled)
    End Sub

    <Fact>
    Public Sub CancelarUnCambioVuelveALoGrabado()
        Dim Numero = NuevaLeyenda("Original", "Uno")
        Dim uc = Consultar(Numero)
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtDescripcion", "Cambiada")
        ' Cell (1, 1) is the text of the first legend line, below the header row.
        Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgDescripciones")(1, 1) = "Otro"
        Pulsar(uc, "btnCancelar")
        Assert.Equal("Original", Ctl(Of TextBox)(uc, "txtDescripcion").Text)
        Assert.Equal("Uno", Ctl(Of C1.Win.C1FlexGrid.C1FlexGrid)(uc, "fgDescripciones")(1, 1))
        ' The cancelled edit never reached the database.
        Assert.Equal("Uno", RenglonesGrabados(Numero))
    End Sub

    <Fact>
    Public Sub BorrarConNoLaConservaYSiYaNoExisteAvisaElError()
        Dim Numero = NuevaLeyenda("Por borrar", "Uno")
        Dim uc = Consultar(Numero)
        Respuestas.Enqueue(DialogResult.No)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("Por borrar", ValorDe("Select Descripcion from AVI021LEY where Leyenda = @p0", Numero))
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Visible)

        ' The header is removed behind the screen's back, so the next delete fails and reports the
        ' error message.
        ValorDe("Delete from AVI021LEY where Leyenda = @p0", Numero)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", Mensajes.Last())
    End Sub
End Class
