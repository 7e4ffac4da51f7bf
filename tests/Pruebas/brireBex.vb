''' <summary>
''' Catálogo de clientes (brireBex.ucClientes) desde el menú: alta con su régimen fiscal, búsqueda, cambio y baja;
''' las reglas del RFC; el domicilio por código postal (F1); sus cuentas bancarias; su estado de cuenta (garneLix.ucEstadoDeCuenta
''' dentro de la ficha) y sus ventas facturadas.
''' </summary>
Public Class Clientes
    ''' <summary>
    ''' One generator shared by every test in the class, so the RFCs, phone digits and codes it
    ''' draws differ between calls within a run.
    ''' </summary>
    Private Shared ReadOnly Aleatorio As New Random

    ''' <summary>
    ''' ucClientes lee países, estados y municipios de la carpeta del programa (Application.StartupPath); en las pruebas el
    ''' programa es el anfitrión de pruebas, así que los archivos que el programa lleva junto a él se ponen junto a ese.
    ''' </summary>
    Shared Sub New()
        ' Each of the three files is copied with overwrite set to True, so a copy left beside the
        ' host by an earlier run is replaced, not a cause of failure.
        For Each Archivo In {"Paises.xml", "Estados.xml", "Municipios.xml"}
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Archivo), IO.Path.Combine(Application.StartupPath, Archivo), True)
        Next
    End Sub

    ''' <summary>Un RFC de persona física que nadie tiene, con guiones: XXXX-999999-XXX.</summary>
    Private Shared Function NuevoRFC() As String
        ' Builds n capital letters by adding a draw from 0 to 25 to the code of "A".
        Dim Letras = Function(n As Integer) New String(Enumerable.Range(0, n).Select(Function(i) ChrW(AscW("A"c) + Aleatorio.Next(26))).ToArray())
        ' The number is padded to six digits, so a draw of 42 gives "000042" and the result always
        ' keeps the four-six-three shape, for example "QWER-000042-ZXC".
        Return Letras(4) & "-" & Aleatorio.Next(1000000).ToString("000000") & "-" & Letras(3)
    End Function

    ''' <summary>Un cliente nuevo, escrito en la base; devuelve su número.</summary>
    Private Shared Function NuevoCliente(Nombre As String) As Integer
        ' The number is computed inside the INSERT as the highest existing number plus one, so an
        ' empty table starts at 1.
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre) SELECT COALESCE(MAX(Cliente), 0) + 1, @p0 FROM AVI023CLI", Nombre)
        ' Reads the number back by name; if several clients share the name, the highest number
        ' wins, which is the row just inserted.
        Return CInt(ValorDe("SELECT MAX(Cliente) FROM AVI023CLI WHERE Nombre = @p0", Nombre))
    End Function

    ''' <summary>Abre el catálogo y trae al cliente por su número, como quien lo teclea y da Enter.</summary>
    Private Shared Function AbrirCliente(Cliente As Integer) As Control
        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Escribir(uc, "txtCliente", CStr(Cliente))
        Pulsar(uc, "btnAceptar")
        Return uc
    End Function

    ''' <summary>Una tecla en el control, como la recibe del teclado.</summary>
    Private Shared Sub Tecla(c As Control, k As Keys)
        ' OnKeyDown is protected, so it is called by reflection to send the key straight to the
        ' control's handlers; Inactivo then lets whatever the handler opened or posted run.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
        Inactivo()
    End Sub

    <Fact>
    Public Sub AltaBusquedaCambioYBaja()
        ' The RFC is random, and the name ends in eight hex characters of a new GUID, so the name
        ' search below finds only this client.
        Dim RFC = NuevoRFC(), Nombre = "CLIENTE " & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()

        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtRFC", RFC)
        Escribir(uc, "txtNombre", Nombre)
        ' The handler is registered before the régimen button is pressed, because the search
        ' window opens from that press.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", "Simplificado")
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscarRegimen")
        Pulsar(uc, "btnAceptar")
        ' The new number is the last word of the message, so "...con el numero 57" yields 57.
        Assert.StartsWith("El registro se grabo con el numero ", Mensajes.Last())
        Dim Numero = CInt(Mensajes.Last().Split(" "c).Last())
        Assert.True(uc.IsDisposed)
        ' The régimen chosen by searching "Simplificado" is stored as key 626 and is shown later
        ' as "Régimen Simplificado de Confianza".
        Assert.Equal(626, CInt(ValorDe("SELECT ClaveRegimenFiscal FROM AVI023CLI WHERE Cliente = @p0", Numero)))
        Assert.True(CBool(ValorDe("SELECT Activo FROM AVI023CLI WHERE Cliente = @p0", Numero)))

        uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        ' The second opening searches by the unique name, picks the first match and checks that
        ' every field saved at creation comes back.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Nombre)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Numero), Ctl(Of TextBox)(uc, "txtCliente").Text)
        Assert.Equal(RFC, Ctl(Of TextBox)(uc, "txtRFC").Text)
        Assert.Equal("Régimen Simplificado de Confianza", Ctl(Of TextBox)(uc, "txtRegimen").Text)
        Assert.False(Ctl(Of CheckBox)(uc, "chkRegistroCancelado").Checked)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtNombre", Nombre & " M")
        Pulsar(uc, "btnAceptar")
        ' An accepted change also closes the screen, so each later step opens a fresh one.
        Assert.True(uc.IsDisposed)
        Assert.Equal(Nombre & " M", ValorDe("SELECT Nombre FROM AVI023CLI WHERE Cliente = @p0", Numero))

        uc = AbrirCliente(Numero)
        Pulsar(uc, "btnBorrar")
        Assert.True(uc.IsDisposed)
        ' After the deletion the name query returns no row at all, so the check is for Nothing,
        ' not for an inactive flag.
        Assert.Null(ValorDe("SELECT Nombre FROM AVI023CLI WHERE Cliente = @p0", Numero))
    End Sub

    <Fact>
    Public Sub BuscaPorLasPrimerasCifrasDelTelefono()
        ' Dos teléfonos de diez cifras: el segundo es mayor que las cifras tecleadas, pero no empieza con ellas.
        Dim Cifras = Aleatorio.Next(1000000, 8999999).ToString()
        ' Cifras has seven digits, from 1000000 to 8999998, so adding one keeps seven digits: with
        ' 1234567 the phones are 1234567123 and 1234568123, and only the first starts with the
        ' typed digits.
        Dim Uno = NuevoCliente("CLIENTE TEL " & Cifras), Otro = NuevoCliente("CLIENTE TEL " & Cifras & " B")
        ValorDe("UPDATE AVI023CLI SET Telefono = @p0 WHERE Cliente = @p1", Cifras & "123", Uno)
        ValorDe("UPDATE AVI023CLI SET Telefono = @p0 WHERE Cliente = @p1", (CInt(Cifras) + 1) & "123", Otro)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Dim Encontrados As String() = Nothing
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "tbTelefono", Cifras)
                ' Enter in the phone box starts the search itself; no search button is pressed
                ' here.
                Tecla(Ctl(Of TextBox)(f, "tbTelefono"), Keys.Return)
                ' The list is copied inside the handler because the window is gone once it is
                ' accepted.
                Encontrados = Ctl(Of ListBox)(f, "ListBox1").Items.Cast(Of Object).Select(Function(i) CStr(i)).ToArray()
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnBuscar")
        Assert.Equal({"CLIENTE TEL " & Cifras}, Encontrados)
        Assert.Equal(CStr(Uno), Ctl(Of TextBox)(uc, "txtCliente").Text)
    End Sub

    <Fact>
    Public Sub AlClienteDadoDeAltaSeLeFacturaHastaLaRevisionDelPaqueteDeTimbres()
        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtRFC", NuevoRFC())
        Escribir(uc, "txtNombre", "CLIENTE A FACTURAR")
        norraNix.ElegirEnBuscar("Simplificado")
        Pulsar(uc, "btnBuscarRegimen")
        Pulsar(uc, "btnAceptar")
        ' Taken from the success message, as in the first test.
        Dim Cliente = CInt(Mensajes.Last().Split(" "c).Last())

        ' Con su RFC como lo guarda la pantalla, con guiones, la caja tiene los usos del CFDI de una persona física que
        ' elegir, y la factura llega a la revisión del paquete de timbres, que no hay.
        PruebasVentas.VenderConFactura(Cliente)
        ' The absence of the CFDI-use message shows that the RFC with dashes was read as a natural
        ' person's.
        Assert.DoesNotContain("Debe especificar cual será el uso que se le dé al CFDI", Mensajes)
        Assert.Contains(Mensajes, Function(m) m.StartsWith("Codigo de error: [ERR.PAQUETE]"))
    End Sub

    <Fact>
    Public Sub RechazaUnRFCMalFormadoORepetidoYElAltaSinNombreNiRegimen()
        ' A second client is given the fresh RFC first, so the third case meets a duplicate whose
        ' number appears in the expected message.
        Dim RFC = NuevoRFC(), Otro = NuevoCliente("CLIENTE CON RFC")
        ValorDe("UPDATE AVI023CLI SET RFC = @p0 WHERE Cliente = @p1", RFC, Otro)

        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtNombre", "CLIENTE RECHAZADO")
        ' All cases share one screen and each one overwrites txtRFC, so the order runs from
        ' malformed to duplicate to a well-formed, unused RFC that fails only for want of a
        ' régimen.
        For Each Caso In {({"PEGJ800101AB1", "El formato del RFC es XXXX-999999-XXX" & vbCrLf & vbCrLf & "Separado por guiones"}),
                          ({"PEGJ-800101AB1", "Solo existe un separador en el RFC"}),
                          ({RFC, "El cliente ya se encuentra registrado con el numero: " & Otro}),
                          ({NuevoRFC(), "Debe el Regimen Fiscal del cliente"})}
            Escribir(uc, "txtRFC", Caso(0))
            Pulsar(uc, "btnAceptar")
            Assert.Equal(Caso(1), Mensajes.Last())
        Next
        ' With both the RFC and the name empty, the name message is the one shown.
        Escribir(uc, "txtRFC", "")
        Escribir(uc, "txtNombre", "")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Debe especificar un nombre para el cliente", Mensajes.Last())
        Assert.False(uc.IsDisposed)
        ' Dashes are removed on both sides, so "ABCD-123456-XYZ" matches a stored "ABCD123456XYZ";
        ' a count of 1 means only the other client holds that RFC and no rejected attempt was
        ' saved.
        Assert.Equal(1L, ValorDe("SELECT COUNT(*) FROM AVI023CLI WHERE REPLACE(RFC, '-', '') = @p0", RFC.Replace("-", "")))
    End Sub

    <Fact>
    Public Sub ElAltaAdmiteUnaSolaAddenda()
        ' Three addendas guarantee that the grid has at least the two rows the test ticks.
        ValorDe("INSERT INTO Addendas.Addendas (Descripcion) VALUES ('ADDENDA 1'), ('ADDENDA 2'), ('ADDENDA 3')")

        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Pulsar(uc, "btnNuevo")
        MarcarCasilla(uc, "dgvAddendas", 0, 0)
        MarcarCasilla(uc, "dgvAddendas", 0, 1)
        ' The whole message list is just this one text, so ticking row 0 raised nothing.
        Assert.Equal({"No se permite manejar mas de una addenda para un cliente"}, Mensajes)
        ' The second tick is undone, which leaves row 0 as the only one checked.
        Assert.Equal({True, False}, Ctl(Of DataGridView)(uc, "dgvAddendas").Rows.Cast(Of DataGridViewRow).Take(2).Select(Function(r) CBool(r.Cells(0).Value)))
    End Sub

    <Fact>
    Public Sub BuscarUnNumeroQueNoExisteOCeroLoAvisa()
        ' The highest number plus 1000 is a client that does not exist when the test runs.
        Dim uc = AbrirCliente(CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1000 FROM AVI023CLI")))
        Assert.Equal("El registro no existe.", Mensajes.Last())
        ' Zero is rejected before any search, and the screen stays in the state where Nuevo is
        ' still shown.
        Escribir(uc, "txtCliente", "0")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Debe digitar un código de cliente", Mensajes.Last())
        Assert.True(Ctl(Of Button)(uc, "btnNuevo").Visible)
    End Sub

    <Fact>
    Public Sub ConF1EnElCodigoPostalLlenaEstadoMunicipioYColonia()
        ' Un código de la Ciudad de México, que empieza con 0.
        ValorDe("INSERT IGNORE INTO EMCL.Estados VALUES ('MX', '09', 'Ciudad de México')")
        ' INSERT IGNORE leaves a state or municipality that is already there as it is.
        ValorDe("INSERT IGNORE INTO EMCL.Municipios VALUES ('09', '015', 'Cuauhtémoc')")
        ' Both codes are cleared first, so 06609 has no colonias and 06600 has exactly the two
        ' inserted next.
        ValorDe("DELETE FROM EMCL.Colonias WHERE CodigoPostal IN ('06600', '06609')")
        ValorDe("INSERT INTO EMCL.Colonias (Pais, Estado, Municipio, Nombre, CodigoPostal) VALUES ('MX', '09', '015', 'Juarez', '06600'), ('MX', '09', '015', 'Juarez Zona Rosa', '06600')")

        Dim uc = AbrirDesdeElMenu("Catálogos", "Clientes")
        Pulsar(uc, "btnNuevo")
        Escribir(uc, "txtCodigoPostal", "06600")
        ' ChrW(8) is the backspace character.
        Dim Cifra As New KeyPressEventArgs("6"c), Retroceso As New KeyPressEventArgs(ChrW(8))
        CuandoSeAbra(Of bridaTra.frmBuscarPorCP)(
            Sub(f)
                ' El código también se teclea en la ventana: sus cifras y el retroceso llegan a la caja. El MaskedTextBox
                ' de Mono no lanza KeyPress; .NET lo lanza y no escribe la tecla que el manejador marca Handled.
                Dim KeyPress = f.GetType().GetMethod("mtbCP_KeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
                KeyPress.Invoke(f, {Ctl(Of MaskedTextBox)(f, "mtbCP"), Cifra})
                KeyPress.Invoke(f, {Ctl(Of MaskedTextBox)(f, "mtbCP"), Retroceso})
                ' Aceptar sin colonias encontradas no devuelve nada ni cierra la ventana.
                Escribir(f, "mtbCP", "06609")
                Pulsar(f, "btnBuscar")
                Pulsar(f, "btnAceptar")
                ' The window still being open shows that Aceptar with no colonias closed nothing.
                Assert.True(f.Visible)
                Escribir(f, "mtbCP", "06600")
                Pulsar(f, "btnBuscar")
                Dim dgv = Ctl(Of DataGridView)(f, "dgvColonias")
                ' Un doble clic en el encabezado de una columna no elige nada. La rejilla de Mono no lanza CellDoubleClick
                ' en un encabezado; .NET lo lanza con el renglón -1.
                f.GetType().GetMethod("dgvColonias_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(f, {dgv, New DataGridViewCellEventArgs(1, -1)})
                Assert.True(f.Visible)
                ' Row 1 is the second colonia, which the final check expects as "Juarez Zona
                ' Rosa".
                dgv.CurrentCell = dgv.Rows(1).Cells(1)
                Pulsar(f, "btnAceptar")
            End Sub)
        ' F1 in the postal code box opens the window that the handler above drives.
        Tecla(Ctl(Of TextBox)(uc, "txtCodigoPostal"), Keys.F1)

        Assert.Equal({"Mexico", "Ciudad de México", "Cuauhtémoc", "Juarez Zona Rosa"},
                     {"cmbPais", "cmbEstado", "cmbMunicipio", "txtColonia"}.Select(Function(n) Ctl(Of Control)(uc, n).Text))
        ' Neither key was marked Handled, so both reached the box.
        Assert.False(Cifra.Handled Or Retroceso.Handled)
    End Sub

    <Fact>
    Public Sub AgregaYBorraUnaCuentaBancaria()
        Dim Cliente = NuevoCliente("CLIENTE CON CUENTA")
        ' The bank's name carries the client number, so it is unique and IndexOf finds exactly
        ' that item.
        Dim Banco = "BANCO " & Cliente
        ValorDe("INSERT INTO AVI012BAN (Descripcion) VALUES (@p0)", Banco)

        Dim uc = AbrirCliente(Cliente)
        Pulsar(uc, "btnModificar")
        CuandoSeAbra(Of brireBex.frmAgregarCuentasFinancieras)(
            Sub(f)
                Dim cbo = Ctl(Of ComboBox)(f, "cboInstitucion")
                cbo.SelectedIndex = cbo.Items.IndexOf(Banco)
                Escribir(f, "txtCuenta", "012320001234567890")
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnAgregarCuentas")

        Dim dgv = Ctl(Of DataGridView)(uc, "dgvCuentasBancarias")
        Assert.Equal({Banco, "012320001234567890"}, {dgv.Item(2, 0).Value, dgv.Item(4, 0).Value})
        ' OnCellClick is protected, so it is called by reflection with the dgvBorrar column of row
        ' 0 to act as a click on that cell.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(dgv, {New DataGridViewCellEventArgs(dgv.Columns("dgvBorrar").Index, 0)})
        Inactivo()
        Assert.Equal(0, dgv.Rows.Count)
        ' A count of 0 in AVI023CFI shows that the deletion reached the database, not just the
        ' grid.
        Assert.Equal(0L, ValorDe("SELECT COUNT(*) FROM AVI023CFI WHERE Cliente = @p0", Cliente))
    End Sub

    <Fact>
    Public Sub CancelaUnCambioYAsignaListaDePreciosYAddenda()
        Dim Cliente = NuevoCliente("CLIENTE CON ADDENDA")
        ValorDe("INSERT INTO Addendas.Addendas (Descripcion) VALUES (@p0), (@p1)", "ADDENDA A " & Cliente, "ADDENDA B " & Cliente)
        Dim A = CInt(ValorDe("SELECT Addenda FROM Addendas.Addendas WHERE Descripcion = @p0", "ADDENDA A " & Cliente))
        Dim B = CInt(ValorDe("SELECT Addenda FROM Addendas.Addendas WHERE Descripcion = @p0", "ADDENDA B " & Cliente))
        ' The client starts with addenda A, so the change below must give up A before it can take
        ' B.
        ValorDe("INSERT INTO AVI023ADD (Cliente, Addenda) VALUES (@p0, @p1)", Cliente, A)
        ' Una lista de dos cifras: la ficha la toma del texto "Lista: [12] ..." de la lista de precios.
        Dim Lista = CInt(ValorDe("SELECT GREATEST(COALESCE(MAX(Lista), 0) + 1, 10) FROM AVI015PLP"))
        ValorDe("INSERT INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo) VALUES (@p0, 'MAYOREO', 5, '-')", Lista)

        Dim uc = AbrirCliente(Cliente)
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtNombre", "OTRO NOMBRE")
        ' Cancel puts back the stored name and returns the screen to browsing, where Modificar is
        ' visible again.
        Pulsar(uc, "btnCancelar")
        Assert.Equal("CLIENTE CON ADDENDA", Ctl(Of TextBox)(uc, "txtNombre").Text)
        Assert.True(Ctl(Of Button)(uc, "btnModificar").Visible)

        Pulsar(uc, "btnModificar")
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvAddendas")
        ' Finds a row by the addenda number in column 1, since row order is not fixed by the test.
        Dim Renglon = Function(Addenda As Integer) dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(1).Value) = Addenda).Index
        ' Ticking B while A is still checked is refused.
        MarcarCasilla(uc, "dgvAddendas", 0, Renglon(B))
        Assert.Equal("No se permite manejar mas de una addenda para un cliente", Mensajes.Last())
        ' A is unticked first; B is then accepted as the only addenda.
        MarcarCasilla(uc, "dgvAddendas", 0, Renglon(A))
        MarcarCasilla(uc, "dgvAddendas", 0, Renglon(B))
        Dim clb = Ctl(Of CheckedListBox)(uc, "clbListaDePrecios")
        ' Matches the item by its "Lista: [n]" prefix, for example "Lista: [10]".
        clb.SetItemChecked(clb.Items.Cast(Of String).ToList().FindIndex(Function(i) i.StartsWith("Lista: [" & Lista & "]")), True)
        Pulsar(uc, "btnAceptar")

        Assert.True(uc.IsDisposed)
        Assert.Equal(B, CInt(ValorDe("SELECT Addenda FROM AVI023ADD WHERE Cliente = @p0", Cliente)))
        Assert.Equal(Lista, CInt(ValorDe("SELECT `Lista de precios asignada` FROM AVI023CLI WHERE Cliente = @p0", Cliente)))
    End Sub

    <Fact>
    Public Sub CancelarElCambioDeUnClienteYaBorradoVuelveALaBusqueda()
        Dim Cliente = NuevoCliente("CLIENTE BORRADO"), Otro = NuevoCliente("CLIENTE QUE SE BUSCA")
        Dim uc = AbrirCliente(Cliente)
        Pulsar(uc, "btnModificar")
        ValorDe("DELETE FROM AVI023CLI WHERE Cliente = @p0", Cliente)
        ' Aceptar el cambio de un cliente que ya no existe lo dice, y la pantalla sigue en el cambio.
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro no existe.", Mensajes.Last())
        Pulsar(uc, "btnCancelar")
        Assert.Equal("El registro no existe.", Mensajes.Last())
        Escribir(uc, "txtCliente", CStr(Otro))
        Pulsar(uc, "btnAceptar")
        Assert.Equal("CLIENTE QUE SE BUSCA", Ctl(Of TextBox)(uc, "txtNombre").Text)
    End Sub

    <Fact>
    Public Sub ProcesaElEstadoDeCuentaDelCliente()
        Dim Cliente = NuevoCliente("CLIENTE CON VENTAS")
        ' Operations are numbered from the client number times ten, so client 57 uses 571, 572 and
        ' 573 and those numbers differ from one client to another.
        Dim BaseDeOperacion = Cliente * 10L
        ' Dos ventas de contado pagadas con cambio, antes del periodo y en él: sus pagos abonan lo que se quedó, no el cambio.
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, `Fecha de venta`, `Hora de venta`, Cliente, `Global de importe de venta`, `Total de impuestos trasladados`) " &
                "VALUES (49, 1, @p0, '2024/12/20', '10:00:00', @p2, 1000, 160), (49, 1, @p1, '2025/01/10', '10:00:00', @p2, 500, 80), " &
                "(49, 1, @p3, '2025/01/15', '10:00:00', @p2, 300, 48)", BaseDeOperacion + 1, BaseDeOperacion + 2, Cliente, BaseDeOperacion + 3)
        ' Net payment is what was paid minus change: 1500 - 340 = 1160 settles the December sale,
        ' 300 leaves 580 - 300 = 280 owing, and 500 - 152 = 348 settles the last sale.
        ValorDe("INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, `Total a pagar`, `Total pagado`, `Cambio entregado`) " &
                "VALUES (49, 1, @p0, 0, 1160, 1500, 340), (49, 1, @p1, 0, 580, 300, 0), (49, 1, @p2, 0, 348, 500, 152)", BaseDeOperacion + 1, BaseDeOperacion + 2, BaseDeOperacion + 3)

        Dim uc = AbrirCliente(Cliente)
        Dim Tabs = Ctl(Of TabControl)(uc, "TabClientes")
        Tabs.SelectedTab = Ctl(Of TabPage)(uc, "TabEstadoDeCuenta")
        Ctl(Of DateTimePicker)(uc, "dtpFechaDesde").Value = #2025-01-01#
        Ctl(Of DateTimePicker)(uc, "dtpFechaHasta").Value = #2025-01-31#
        Pulsar(uc, "btnProcesar")

        Dim dgv = Ctl(Of DataGridView)(uc, "dgvDetalle")
        ' Only the two January sales are listed, with balances 280 and 0.
        Assert.Equal({$"{BaseDeOperacion + 2} 280.00", $"{BaseDeOperacion + 3} 0.00"}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ecOperacion").Value & " " & CDec(r.Cells("ecSaldo").Value)))
        ' The previous balance is 0 because the December sale was paid in full, and the current
        ' and global balances are both the 280 still owed.
        Assert.Equal({"$0.00", "$280.00", "$280.00"}, {"txtSaldoAnt", "txtSaldoAct", "txtSaldoGlo"}.Select(Function(n) Ctl(Of TextBox)(uc, n).Text))
    End Sub

    <Fact>
    Public Sub ListaSusVentasFacturadasYSinModuloDeFacturacionLoAvisa()
        Dim Cliente = NuevoCliente("CLIENTE CON FACTURAS")
        Dim BaseDeOperacion = Cliente * 10L
        ' Only the first sale has an invoice number (77); the second has 0 and must not be listed.
        ValorDe("INSERT INTO AVI028V01 (Almacen, Caja, Operacion, `Fecha de venta`, `Hora de venta`, Cliente, `Numero de Factura`, `Global de importe de venta`) " &
                "VALUES (49, 1, @p0, '2025/01/10', '10:00:00', @p2, 77, 500), (49, 1, @p1, '2025/01/11', '11:00:00', @p2, 0, 90)", BaseDeOperacion + 1, BaseDeOperacion + 2, Cliente)

        Dim uc = AbrirCliente(Cliente)
        Ctl(Of TabControl)(uc, "TabClientes").SelectedTab = Ctl(Of TabPage)(uc, "TabFacturas")
        ' Inactivo lets the tab change load its grid before the rows are read.
        Inactivo()
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvVentas")
        Assert.Equal({CStr(BaseDeOperacion + 1)}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("cOperacion").Value)))
        Assert.Equal("$500.00", dgv.Item("cTotalDeLaVenta", 0).Value)

        ' Clicking the Reimprimir cell of the only row leads to the message checked below.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(dgv, {New DataGridViewCellEventArgs(dgv.Columns("Reimprimir").Index, 0)})
        Inactivo()
        Assert.StartsWith("No existe un modulo de facturacion personalizado.", Mensajes.Last())
    End Sub
End Class
