''' <summary>
''' Catálogo de almacenes (norraNix), desde el menú Configuración: búsqueda y cambio de los datos de
''' las pestañas, alta, baja, las reglas de captura, las cuentas bancarias y el archivo .pfx del SAT.
''' </summary>
Public Class norraNix

    ''' <summary>Un almacén nuevo con ese nombre; regresa su número.</summary>
    Private Shared Function NuevoAlmacen(Nombre As String) As Integer
        ' One past the highest store number, or 101 when the table is empty. The new store starts
        ' with only its number and name.
        Dim Almacen = CInt(ValorDe("SELECT COALESCE(MAX(Almacen), 100) + 1 FROM AVI002ALM"))
        ValorDe("INSERT INTO AVI002ALM (Almacen, Nombre) VALUES (@p0, @p1)", Almacen, Nombre)
        Return Almacen
    End Function

    ''' <summary>Abre el catálogo y trae el almacén por su número, como quien lo teclea y da Aceptar.</summary>
    Private Shared Function AbrirAlmacen(Almacen As Integer) As Control
        Dim uc = AbrirDesdeElMenu("Configuración", "Almacenes")
        Escribir(uc, "txtAlmacen", CStr(Almacen))
        Pulsar(uc, "btnAceptar")
        Return uc
    End Function

    ''' <summary>En el diálogo de búsqueda que se abra, busca Texto y elige el primer renglón.</summary>
    Friend Shared Sub ElegirEnBuscar(Texto As String)
        ' The handler must be registered before the click that opens the dialog. The search must
        ' return at least one item, or setting SelectedIndex to 0 throws.
        CuandoSeAbra(Of aviCajas.frmBuscar)(
            Sub(f)
                Escribir(f, "txtCadena", Texto)
                Pulsar(f, "btnBuscar")
                Ctl(Of ListBox)(f, "ListBox1").SelectedIndex = 0
                Pulsar(f, "btnAceptar")
            End Sub)
    End Sub

    <Fact>
    Public Sub BuscaModificaYVuelveALeerElAlmacen()
        ' A random name makes this store the only match, so ElegirEnBuscar takes it as the first
        ' item.
        Dim Nombre = "ALMACEN " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim Almacen = NuevoAlmacen(Nombre)
        ' A movement concept of type 2 and a client, both named after the store, so they can be
        ' picked without ambiguity below.
        Dim Concepto = CInt(ValorDe("SELECT COALESCE(MAX([Concepto de movimiento]), 0) + 1 FROM AVI005CDM"))
        ValorDe("INSERT INTO AVI005CDM ([Tipo de movimiento], [Concepto de movimiento], Descripcion) VALUES (2, @p0, @p1)", Concepto, "VENTA " & Nombre)
        Dim Cliente = CInt(ValorDe("SELECT COALESCE(MAX(Cliente), 0) + 1 FROM AVI023CLI"))
        ValorDe("INSERT INTO AVI023CLI (Cliente, Nombre, RFC) VALUES (@p0, @p1, 'XAXX010101000')", Cliente, "PUBLICO " & Nombre)

        Dim uc = AbrirDesdeElMenu("Configuración", "Almacenes")
        ElegirEnBuscar(Nombre)
        ' Opens the dialog handled by ElegirEnBuscar above, which loads the chosen store.
        Pulsar(uc, "btnBuscar")
        Assert.Equal(CStr(Almacen), Ctl(Of TextBox)(uc, "txtAlmacen").Text)
        Assert.Equal(Nombre, Ctl(Of TextBox)(uc, "txtNombre").Text)

        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtCalle", "AV. JUAREZ 10")
        Escribir(uc, "txtSerieFacturas", "A")
        Escribir(uc, "txtConsecutivoFacturas", "15")
        Ctl(Of CheckBox)(uc, "chkManejarSistemaDePuntos").Checked = True
        Dim cbo = Ctl(Of ComboBox)(uc, "cboCdMSalidaVentas")
        ' IndexOf finds the concept inserted above by its description, and -1 would leave the
        ' combo unselected.
        cbo.SelectedIndex = cbo.Items.IndexOf("VENTA " & Nombre)
        Ctl(Of TabControl)(uc, "TabAlmacen").SelectedTab = Ctl(Of TabPage)(uc, "TabSAT")
        ' The first result for this text must be the regime whose number and description are
        ' checked after reloading.
        ElegirEnBuscar("General de Ley")
        Pulsar(uc, "btnBuscarRegimen")
        ' Las carpetas de XML y LOGS que dan sus botones (proponen Mis documentos) llevan el separador al final, como la de PDF.
        For Each Boton In {"btnBuscarRutaXML", "btnBuscarRutaLOGS"}
            ' Nothing is passed, so each folder dialog keeps the folder it proposes. The check at
            ' the end expects My Documents with a trailing separator.
            ElegirArchivo(Nothing)
            Pulsar(uc, Boton)
        Next
        ' El cliente genérico: su número y Enter traen su nombre.
        Dim txtCliente = Ctl(Of TextBox)(uc, "txtClienteGenerico")
        txtCliente.Text = CStr(Cliente)
        ' OnKeyPress is protected, so reflection raises KeyPress with Enter (character 13), as
        ' typing it would. That fills in the client's name.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txtCliente, {New KeyPressEventArgs(ChrW(13))})
        Assert.Equal("PUBLICO " & Nombre, Ctl(Of TextBox)(uc, "txtNombreCteGenerico").Text)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro [" & Almacen & "] se actualizo correctamente.", Mensajes.Last())
        ' A successful save closes the catalog and disposes its control.
        Assert.True(uc.IsDisposed)
        Assert.Equal("AV. JUAREZ 10", ValorDe("SELECT Calle FROM AVI002ALM WHERE Almacen = @p0", Almacen))
        Assert.Equal(601, ValorDe("SELECT ClaveRegimenFiscal FROM AVI002ALM WHERE Almacen = @p0", Almacen))
        Assert.Equal(Concepto, ValorDe("SELECT [Concepto de movimiento para salida por venta] FROM AVI002ALM WHERE Almacen = @p0", Almacen))

        ' Reopening shows each value was saved and loads back into the same fields.
        uc = AbrirAlmacen(Almacen)
        Assert.Equal({"AV. JUAREZ 10", "A", "15", "601", "General de Ley Personas Morales"},
                     {"txtCalle", "txtSerieFacturas", "txtConsecutivoFacturas", "txtRegimenFiscal", "txtRegimen"}.Select(Function(n) Ctl(Of TextBox)(uc, n).Text))
        Assert.True(Ctl(Of CheckBox)(uc, "chkManejarSistemaDePuntos").Checked)
        Assert.Equal("VENTA " & Nombre, Ctl(Of ComboBox)(uc, "cboCdMSalidaVentas").Text)
        Assert.Equal("PUBLICO " & Nombre, Ctl(Of TextBox)(uc, "txtNombreCteGenerico").Text)
        Dim Documentos = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\"
        Assert.Equal({Documentos, Documentos}, {"txtRutaXML", "txtRutaLOGS"}.Select(Function(n) Ctl(Of TextBox)(uc, n).Text))
    End Sub

    <Fact>
    Public Sub DaDeAltaYBorraUnAlmacen()
        ' Predicts the number btnNuevo proposes: one past the highest, or 1 on an empty table.
        Dim Siguiente = CInt(ValorDe("SELECT COALESCE(MAX(Almacen), 0) + 1 FROM AVI002ALM"))
        Dim uc = AbrirDesdeElMenu("Configuración", "Almacenes")
        Pulsar(uc, "btnNuevo")
        Assert.Equal(CStr(Siguiente), Ctl(Of TextBox)(uc, "txtAlmacen").Text)
        Escribir(uc, "txtNombre", "ALMACEN NUEVO")
        Escribir(uc, "txtRFC", "AAA010101AAA")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("El registro se grabo con el numero " & Siguiente, Mensajes.Last())
        Assert.Equal("AAA010101AAA", ValorDe("SELECT RFC FROM AVI002ALM WHERE Almacen = @p0", Siguiente))

        uc = AbrirAlmacen(Siguiente)
        Pulsar(uc, "btnBorrar")
        Assert.Equal("El registro ha sido borrado", Mensajes.Last())
        ' Once the row is deleted, the query has no value to return.
        Assert.Null(ValorDe("SELECT Nombre FROM AVI002ALM WHERE Almacen = @p0", Siguiente))
    End Sub

    <Fact>
    Public Sub RechazaElNombreVacioYLaContraseñaMalVerificada()
        Dim uc = AbrirAlmacen(NuevoAlmacen("ALMACEN VALIDADO"))
        Pulsar(uc, "btnModificar")
        Escribir(uc, "txtNombre", "")
        ' The empty name is rejected first. The second Aceptar gets past the name and fails on the
        ' password mismatch.
        Pulsar(uc, "btnAceptar")
        Escribir(uc, "txtNombre", "ALMACEN VALIDADO")
        Escribir(uc, "txtContraseña", "1234")
        Escribir(uc, "txtVerificaContraseña", "4321")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"Debe especificar el nombre del almacén", "La contraseña y su verificación no coinciden"}, Mensajes)
        ' Failed validation keeps the catalog open.
        Assert.False(uc.IsDisposed)
    End Sub

    <Fact>
    Public Sub AgregaYBorraUnaCuentaBancaria()
        Dim Almacen = NuevoAlmacen("ALMACEN CON CUENTA")
        Dim Banco = "BANCO " & Almacen
        ' The bank must exist so the dialog's institution list contains it.
        ValorDe("INSERT INTO AVI012BAN (Descripcion) VALUES (@p0)", Banco)

        Dim uc = AbrirAlmacen(Almacen)
        Pulsar(uc, "btnModificar")
        Ctl(Of TabControl)(uc, "TabAlmacen").SelectedTab = Ctl(Of TabPage)(uc, "TabConfiguracion")
        ' Registered before btnAgregarCuentas, whose click opens this dialog.
        CuandoSeAbra(Of Global.norraNix.frmAgregarCuentasFinancieras)(
            Sub(f)
                Dim cbo = Ctl(Of ComboBox)(f, "cboInstitucion")
                cbo.SelectedIndex = cbo.Items.IndexOf(Banco)
                Escribir(f, "txtCuenta", "012320001234567890")
                Pulsar(f, "btnAceptar")
            End Sub)
        Pulsar(uc, "btnAgregarCuentas")
        Dim dgv = Ctl(Of DataGridView)(uc, "dgvCuentasBancarias")
        Assert.Equal({Banco, "012320001234567890"}, {dgv.Item(2, 0).Value, dgv.Item(4, 0).Value})

        ' OnCellClick is protected, so invoking it with the dgvBorrar column on row 0 acts as a
        ' click on that row's delete cell.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(dgv, {New DataGridViewCellEventArgs(dgv.Columns("dgvBorrar").Index, 0)})
        Inactivo()
        Assert.Equal(0, dgv.Rows.Count)
        ' The count comes back as a 64-bit value, hence 0L. It checks the row left AVI002CFI and
        ' not only the grid.
        Assert.Equal(0L, ValorDe("SELECT COUNT(*) FROM AVI002CFI WHERE Almacen = @p0", Almacen))
    End Sub

    <Fact>
    Public Sub CargaYGuardaElArchivoPFX()
        Dim Almacen = NuevoAlmacen("ALMACEN CON PFX")
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "utilerias" & Almacen)
        Dim Archivo = IO.Path.Combine(IO.Path.GetTempPath(), "csd" & Almacen & ".pfx")
        ' Guid.ToByteArray gives 16 bytes, which are written as the file's contents and compared
        ' with what gets stored.
        Dim Contenido = Guid.NewGuid().ToByteArray()
        IO.File.WriteAllBytes(Archivo, Contenido)

        Dim uc = AbrirAlmacen(Almacen)
        Pulsar(uc, "btnModificar")
        ' Como la deja el selector de carpetas del programa: con "\" al final.
        Escribir(uc, "txtRutaUtilerias", Carpeta & "\")
        Ctl(Of TabControl)(uc, "TabAlmacen").SelectedTab = Ctl(Of TabPage)(uc, "TabSAT")
        ElegirArchivo(Archivo)
        Pulsar(uc, "btnCargarArchivoPFX")
        Assert.Equal(IO.Path.GetFileName(Archivo), Ctl(Of TextBox)(uc, "txtNombreArchivoPFX").Text)
        Assert.False(Ctl(Of Button)(uc, "btnCargarArchivoPFX").Enabled)
        ' GetFiles throws if the folder is missing, so the folder must exist and still be empty
        ' before Aceptar.
        Assert.Empty(IO.Directory.GetFiles(Carpeta))
        Pulsar(uc, "btnAceptar")

        Dim Guardado = CType(ValorDe("SELECT ArchivoPFX FROM AVI002ALM WHERE Almacen = @p0", Almacen), Byte())
        ' Only the first 16 bytes are compared, because the stored value may be longer than the
        ' file.
        Assert.Equal(Contenido, Guardado.Take(Contenido.Length))
        uc = AbrirAlmacen(Almacen)
        Assert.Equal(IO.Path.GetFileName(Archivo), Ctl(Of TextBox)(uc, "txtNombreArchivoPFX").Text)
        Assert.False(Ctl(Of Button)(uc, "btnCargarArchivoPFX").Enabled)
        ' Directory.Delete without recursion throws on a non-empty folder, so this also shows the
        ' save left the folder empty.
        IO.Directory.Delete(Carpeta) : IO.File.Delete(Archivo)
    End Sub

    ''' <summary>openssl con Argumentos en la Carpeta.</summary>
    Private Shared Sub Openssl(Carpeta As String, Argumentos As String)
        ' With UseShellExecute off, openssl is run directly from PATH, in Carpeta, so the relative
        ' file names land there. Exit code 0 is required.
        Using p = Process.Start(New ProcessStartInfo("openssl", Argumentos) With {.WorkingDirectory = Carpeta, .UseShellExecute = False})
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub CargaLaLlaveYElCertificadoDelSATConLosQueSeSellaLaFactura()
        ' Un par de prueba como los del SAT: la llave en DER PKCS#8 con contraseña y su certificado en DER.
        PrepararLaTiendaParaTimbrar()
        Dim Almacen = CInt(Configuration.ConfigurationManager.AppSettings("Almacen"))
        ' La carpeta se queda: el diálogo de archivos de Mono abre la última carpeta usada, y si ya no existe no acepta archivos.
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "csd" & Almacen)
        IO.Directory.CreateDirectory(Carpeta)
        ' A 2048-bit RSA key in PEM, then the same key as encrypted PKCS#8 DER, then a self-signed
        ' DER certificate for it, valid 30 days.
        Openssl(Carpeta, "genrsa -out llave.pem 2048")
        Openssl(Carpeta, "pkcs8 -topk8 -in llave.pem -outform DER -out CSD.key -passout pass:12345678a")
        Openssl(Carpeta, "req -new -x509 -key llave.pem -outform DER -out CSD.cer -subj /CN=EMPRESA -days 30")

        Dim uc = AbrirAlmacen(Almacen)
        Pulsar(uc, "btnModificar")
        ' La carpeta de utilerías como la deja el selector de carpetas: con "\" al final.
        Dim Utilerias = Ctl(Of TextBox)(uc, "txtRutaUtilerias").Text
        ' Trailing "/" characters are removed before the "\" is appended.
        Escribir(uc, "txtRutaUtilerias", Utilerias.TrimEnd("/"c) & "\")
        Ctl(Of TabControl)(uc, "TabAlmacen").SelectedTab = Ctl(Of TabPage)(uc, "TabSAT")
        ' The current key and certificate are removed first, so the load buttons take the new
        ' files.
        Pulsar(uc, "btnQuitarArchivoKey")
        Pulsar(uc, "btnQuitarArchivoCer")
        ElegirArchivo(IO.Path.Combine(Carpeta, "CSD.key"))
        ' La contraseña de la llave, en el InputBox que la pide.
        CuandoSeAbra(Of Form)(
            Sub(f)
                ' The InputBox's first TextBox takes the password openssl encrypted the key with,
                ' and its AcceptButton confirms it.
                f.Controls.OfType(Of TextBox)().First().Text = "12345678a"
                CType(f.AcceptButton, Button).PerformClick()
            End Sub)
        Pulsar(uc, "btnCargarArchivoKey")
        ElegirArchivo(IO.Path.Combine(Carpeta, "CSD.cer"))
        Pulsar(uc, "btnCargarArchivoCer")
        Pulsar(uc, "btnAceptar")
        Assert.Equal({"El registro [" & Almacen & "] se actualizo correctamente."}, Mensajes)
        ' The stored names are the file names with ".pem" and ".txt" appended.
        Assert.Equal({"CSD.key.pem", "CSD.cer.txt"}, {"NombreKey", "NombreCer"}.Select(Function(c) ValorDe("SELECT " & c & " FROM AVI002ALM WHERE Almacen = @p0", Almacen)))
        Dim Certificado = IO.File.ReadAllBytes(IO.Path.Combine(Carpeta, "CSD.cer"))
        ' ArchivoCer holds the certificate as Base64 ASCII text padded with zero characters.
        ' Trimming them and decoding must return the DER bytes.
        Assert.Equal(Certificado, Convert.FromBase64String(Text.Encoding.ASCII.GetString(CType(ValorDe("SELECT ArchivoCer FROM AVI002ALM WHERE Almacen = @p0", Almacen), Byte())).TrimEnd(ChrW(0))))

        ' La factura, timbrada con la carpeta como la deja el selector, lleva ese certificado, y su sello es el de su cadena
        ' original con esa llave.
        Dim Archivo = FacturaTimbrada()
        Dim Factura = XDocument.Load(Archivo).Root
        ' The Certificado attribute is the Base64 of that same DER certificate.
        Assert.Equal(Convert.ToBase64String(Certificado), Factura.@Certificado)
        Dim Cadena As New IO.StringWriter
        Dim Xslt As New Xml.Xsl.XslCompiledTransform()
        ' The XSLT in the output folder's SAT folder turns the invoice into its original chain.
        Xslt.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SAT", "cadenaoriginal_4_0.xslt"))
        Xslt.Transform(Archivo, Nothing, Cadena)
        Dim Publica = Security.Cryptography.X509Certificates.RSACertificateExtensions.GetRSAPublicKey(New Security.Cryptography.X509Certificates.X509Certificate2(Certificado))
        ' The seal must verify as an RSA PKCS#1 v1.5 SHA-256 signature over the UTF-8 chain, which
        ' shows it was made with the loaded key.
        Assert.True(Publica.VerifyData(Text.Encoding.UTF8.GetBytes(Cadena.ToString()), Convert.FromBase64String(Factura.@Sello),
                                       Security.Cryptography.HashAlgorithmName.SHA256, Security.Cryptography.RSASignaturePadding.Pkcs1))
    End Sub
End Class
