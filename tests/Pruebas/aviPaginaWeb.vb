''' <summary>
''' Página web (aviPaginaWeb) desde el menú: el logotipo y las imágenes del carrusel se publican por FTP en el
''' servidor de la página (stubs/FTP), y los productos especiales y los textos se registran en la base de datos; solo
''' se publica la pestaña cuya casilla "Publicar" está marcada.
''' </summary>
Public Class aviPaginaWeb

    <Fact>
    Public Sub PublicaElLogotipoComoLogotipoJpg()
        ' A three-byte logotipo.jpg is uploaded first so that the wait at the end matches only
        ' after the published image has replaced it. Without this seed, a logo left on the server
        ' by an earlier run would already match.
        SubirALaPagina("logotipo.jpg", {1, 2, 3})
        Dim Logotipo = ImagenJpg()
        Dim uc = AbrirDesdeElMenu("Configuración", "Página web")
        ElegirArchivo(Logotipo)
        Pulsar(uc, "btnAgregarLogotipo")
        ' Adding the logo must check this box by itself, because only a tab whose box is checked
        ' is published when Aceptar is pressed.
        Assert.True(Ctl(Of CheckBox)(uc, "chbLogotipoModificado").Checked)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("La información de la página web ha sido registrada", Mensajes.Last())
        Assert.True(uc.IsDisposed)
        ' EsperarEnLaPagina keeps downloading until the bytes equal the chosen file. After 20
        ' seconds it returns the last bytes it read, so a failure here shows what the server
        ' actually holds.
        Assert.Equal(IO.File.ReadAllBytes(Logotipo), EsperarEnLaPagina("logotipo.jpg", IO.File.ReadAllBytes(Logotipo)))
    End Sub

    <Fact>
    Public Sub PublicaLasImagenesDelCarruselComoFS1YFS2()
        ' An FS3.jpg is seeded so the test can show that publishing two carousel images leaves no
        ' third slide behind. The wait at the end passes only once FS3.jpg can no longer be
        ' downloaded.
        SubirALaPagina("FS3.jpg", {1, 2, 3})
        Dim Imagenes = {ImagenJpg(), ImagenJpg()}
        Dim uc = AbrirDesdeElMenu("Configuración", "Página web")
        Pestaña(uc, "tpFlexSlider")
        ' The images are added in order, and the assertions expect the first to become FS1.jpg and
        ' the second FS2.jpg.
        For Each Imagen In Imagenes
            ElegirArchivo(Imagen)
            Pulsar(uc, "btnImagenDeArchivoWeb")
        Next
        Pulsar(uc, "btnAceptar")
        Assert.Equal(IO.File.ReadAllBytes(Imagenes(0)), EsperarEnLaPagina("FS1.jpg", IO.File.ReadAllBytes(Imagenes(0))))
        Assert.Equal(IO.File.ReadAllBytes(Imagenes(1)), EsperarEnLaPagina("FS2.jpg", IO.File.ReadAllBytes(Imagenes(1))))
        Assert.Null(EsperarEnLaPagina("FS3.jpg", Nothing))
    End Sub

    <Fact>
    Public Sub RegistraLosProductosEspecialesConSuPrecio()
        ' The random eight-character suffix makes the product code unique on every run, so the
        ' search finds only this row.
        Dim Codigo = "WEB" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ValorDe("INSERT INTO AVI010PRO (Producto, Descripcion, `Precio unitario`) VALUES (@p0, @p1, 1234.5)", Codigo, "Especial " & Codigo)
        Dim uc = AbrirDesdeElMenu("Configuración", "Página web")
        Pestaña(uc, "tpProductosEspeciales")
        For Each Boton In {"btnBuscarProducto1", "btnBuscarProducto2"}
            ' The handler is registered before the button press that opens the search dialog. It
            ' types the code, searches and accepts the result.
            CuandoSeAbra(Of Global.quabeLio.frmBuscarProducto)(
                Sub(f)
                    Escribir(f, "txtCadena", Codigo)
                    Pulsar(f, "btnBuscar")
                    Pulsar(f, "btnAceptar")
                End Sub)
            Pulsar(uc, Boton)
        Next
        Assert.Equal("Especial " & Codigo, Ctl(Of Label)(uc, "lblDescripcion1").Text)
        ' The 1234.5 inserted above must show with a currency sign, a thousands separator and two
        ' decimals.
        Assert.Equal("$1,234.50", Ctl(Of Label)(uc, "lblPrecio1").Text)
        ' Both slots found the same product, but checking chbEliminar2 makes Aceptar store NULL in
        ' Producto2, as the assertion below expects.
        Ctl(Of CheckBox)(uc, "chbEliminar2").Checked = True
        Pulsar(uc, "btnAceptar")
        ' All these queries read the single AVI050WEB row with Id = 1.
        Assert.Equal(Codigo, ValorDe("SELECT Producto1 FROM AVI050WEB WHERE Id = 1"))
        Assert.Null(ValorDe("SELECT Producto2 FROM AVI050WEB WHERE Id = 1"))
    End Sub

    <Fact>
    Public Sub RegistraQuienesSomosYLasOportunidadesQueQuedanEnLaLista()
        Dim Texto = Guid.NewGuid().ToString("N")
        Dim uc = AbrirDesdeElMenu("Configuración", "Página web")
        Pestaña(uc, "tpQSyOportunidades")
        Escribir(uc, "txtQuienesSomos1", "Somos " & Texto)
        Escribir(uc, "txtOportunidades7", "Únete " & Texto)
        AgregarALaLista(uc, "btnAgregarO", "dgvOportunidades", "Cajero")
        AgregarALaLista(uc, "btnAgregarO", "dgvOportunidades", "Almacenista")
        ' Row 0 ("Cajero") is made current so that btnBorrarO removes it.
        Ctl(Of DataGridView)(uc, "dgvOportunidades").CurrentCell = Ctl(Of DataGridView)(uc, "dgvOportunidades").Rows(0).Cells(1)
        Pulsar(uc, "btnBorrarO")
        ' Editing the tab must check chbQSyO by itself; otherwise this tab would not be saved.
        Assert.True(Ctl(Of CheckBox)(uc, "chbQSyO").Checked)
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Somos " & Texto, ValorDe("SELECT QS1 FROM AVI050WEB WHERE Id = 1"))
        Assert.Equal("Únete " & Texto, ValorDe("SELECT Opo7 FROM AVI050WEB WHERE Id = 1"))
        ' Only "Almacenista" remains, and it is stored with Id 1, so ids follow the row's position
        ' in the list, not the order rows were added.
        Assert.Equal("1 Almacenista", ValorDe("SELECT GROUP_CONCAT(CONCAT(Id, ' ', Descripcion)) FROM AVI050OPO"))
    End Sub

    <Fact>
    Public Sub RegistraElAvisoDePrivacidadConSusDosListas()
        Dim Texto = Guid.NewGuid().ToString("N")
        Dim uc = AbrirDesdeElMenu("Configuración", "Página web")
        Pestaña(uc, "tpAvisoDePrivacidad")
        Escribir(uc, "txtADP1", "Aviso " & Texto)
        Escribir(uc, "txtARCO7", "Derechos " & Texto)
        AgregarALaLista(uc, "btnAgregarDPR", "dgvDPR", "Nombre")
        AgregarALaLista(uc, "btnAgregarARCO", "dgvARCO", "Acceso")
        AgregarALaLista(uc, "btnAgregarARCO", "dgvARCO", "Cancelación")
        Pulsar(uc, "btnAceptar")
        Assert.Equal("Aviso " & Texto, ValorDe("SELECT ADP1 FROM AVI050WEB WHERE Id = 1"))
        Assert.Equal("Derechos " & Texto, ValorDe("SELECT ARCO7 FROM AVI050WEB WHERE Id = 1"))
        Assert.Equal("1 Nombre", ValorDe("SELECT GROUP_CONCAT(CONCAT(Id, ' ', Descripcion)) FROM AVI050DPR"))
        ' ORDER BY Id makes the concatenation deterministic. The two ARCO rows must be numbered 1
        ' and 2 in the order they were added.
        Assert.Equal("1 Acceso,2 Cancelación", ValorDe("SELECT GROUP_CONCAT(CONCAT(Id, ' ', Descripcion) ORDER BY Id) FROM AVI050ARC"))
    End Sub

    <Fact>
    Public Sub RegistraElContactoSoloSiSuCasillaQuedaMarcada()
        Dim Domicilio = "Calle " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim uc = AbrirDesdeElMenu("Configuración", "Página web")
        Pestaña(uc, "tpContactoYPDP")
        Escribir(uc, "txtDomicilio", Domicilio)
        Escribir(uc, "txtWhatsApp", "5512345678")
        Escribir(uc, "txtCorreo", "ventas@tienda.example")
        Pulsar(uc, "btnAceptar")
        Assert.Equal(Domicilio, ValorDe("SELECT Domicilio FROM AVI050WEB WHERE Id = 1"))
        Assert.Equal("ventas@tienda.example", ValorDe("SELECT mailto FROM AVI050WEB WHERE Id = 1"))

        ' On the second pass the domicile is changed but chbContactoYPDP is unchecked, so the
        ' address saved in the first pass must stay.
        uc = AbrirDesdeElMenu("Configuración", "Página web")
        Pestaña(uc, "tpContactoYPDP")
        Escribir(uc, "txtDomicilio", "Otra calle")
        Ctl(Of CheckBox)(uc, "chbContactoYPDP").Checked = False
        Pulsar(uc, "btnAceptar")
        Assert.Equal(Domicilio, ValorDe("SELECT Domicilio FROM AVI050WEB WHERE Id = 1"))
    End Sub

    ''' <summary>Muestra la pestaña llamada Nombre, como quien hace clic en ella.</summary>
    Private Shared Sub Pestaña(uc As Control, Nombre As String)
        Ctl(Of TabControl)(uc, "tcPaginaWeb").SelectedTab = Ctl(Of TabPage)(uc, Nombre)
        Inactivo()
    End Sub

    ''' <summary>Agrega un elemento a la lista con el botón y escribe su descripción en la rejilla.</summary>
    Private Shared Sub AgregarALaLista(uc As Control, Boton As String, Lista As String, Descripcion As String)
        Pulsar(uc, Boton)
        Dim dgv = Ctl(Of DataGridView)(uc, Lista)
        ' The add button must leave the new row's cell in edit mode; otherwise EditingControl is
        ' Nothing and this line throws. EndEdit then commits the typed text to the cell.
        dgv.EditingControl.Text = Descripcion
        dgv.EndEdit()
    End Sub

    ''' <summary>Una imagen JPG nueva, distinta en cada llamada, en la carpeta temporal.</summary>
    Private Shared Function ImagenJpg() As String
        ' A random file name gives a new file on each call.
        Dim Ruta = IO.Path.Combine(IO.Path.GetTempPath(), "pagina" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".jpg")
        Using Imagen As New Bitmap(40, 20)
            ' One pixel gets a random color so the JPEG bytes differ between calls; with identical
            ' images the FS1/FS2 checks could not tell them apart.
            Imagen.SetPixel(0, 0, Color.FromArgb(New Random().Next()))
            Imagen.Save(Ruta, Imaging.ImageFormat.Jpeg)
        End Using
        Return Ruta
    End Function

    Private Shared Function ClienteFTP() As Net.WebClient
        Dim Ajustes = Configuration.ConfigurationManager.AppSettings
        ' The port setting is appended right after the server name, so it must carry its own
        ' leading colon or be empty. The trailing "/" makes relative names resolve inside the
        ' images folder.
        Return New Net.WebClient With {.Credentials = New Net.NetworkCredential(Ajustes("UsuarioFTPWeb"), Ajustes("PasswordFTPWeb")),
            .BaseAddress = "ftp://" & Ajustes("ServidorFTPWeb") & Ajustes("PuertoFTPWeb") & "/" & Ajustes("CarpetaImagesWeb") & "/"}
    End Function

    Private Shared Sub SubirALaPagina(Nombre As String, Contenido As Byte())
        Using Cliente = ClienteFTP()
            ' Uploading to an existing name replaces that file's content.
            Cliente.UploadData(Nombre, Contenido)
        End Using
    End Sub

    ''' <summary>
    ''' El archivo Nombre del servidor de la página (Nothing si no está) en cuanto tiene el contenido Esperado, o
    ''' el que tenga a los 20 segundos: la publicación va en segundo plano.
    ''' </summary>
    Private Shared Function EsperarEnLaPagina(Nombre As String, Esperado As Byte()) As Byte()
        ' Hasta is the 20-second deadline. Contenido keeps the last read so it can be returned on
        ' timeout.
        Dim Hasta = Now.AddSeconds(20), Contenido As Byte() = Nothing
        Do
            Inactivo()
            Try
                Using Cliente = ClienteFTP()
                    Contenido = Cliente.DownloadData(Nombre)
                End Using
            Catch ex As Net.WebException
                ' A failed download, such as for a file that is not on the server, counts as
                ' absent (Nothing).
                Contenido = Nothing
            End Try
            ' SequenceEqual alone would treat a missing file and an empty one alike, since both
            ' become {}. The null check keeps them apart, so an expected Nothing matches only a
            ' failed download.
            If If(Contenido, {}).SequenceEqual(If(Esperado, {})) AndAlso (Contenido Is Nothing) = (Esperado Is Nothing) Then Exit Do
            ' Pausing 200 ms between tries gives roughly a hundred attempts before the deadline.
            Threading.Thread.Sleep(200)
        Loop While Now < Hasta
        Return Contenido
    End Function
End Class
