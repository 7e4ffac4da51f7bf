Imports System.IO

''' <summary>
''' Lo que el anfitrión le da al control (servidor, base de datos, usuario y almacén), su inicio y lo que
''' hacen sus botones: el logotipo y las imágenes del carrusel se publican por FTP en el servidor de la
''' página (frmRegistrarImagenLogotipoSP, frmRegistrarImagenesFlexSlideSP) y los textos se registran con
''' evdeRia.clsMantProductos. Al pulsar Aceptar se publica cada pestaña cuya casilla "Publicar" está marcada.
''' </summary>
Partial Public Class ucPaginaWeb

    ''' <summary>
    ''' A single instance carries every database call in this part of the control: the product
    ''' lookup, the special products and the three text registrations.
    ''' </summary>
    Private ReadOnly oMantProductos As New evdeRia.clsMantProductos
    ''' <summary>
    ''' Lista de precios con que se muestran los productos especiales: la lista base.
    ''' </summary>
    Private Const ListaDePreciosWeb As Integer = 0
    ''' <summary>
    ''' Remote image folder, read from the app settings by InicializarControl and passed to both
    ''' publishing forms; it stays empty until then.
    ''' </summary>
    Private pCarpetaImagesWeb As String = ""

#Region "Propiedades"
    ''' <summary>
    ''' The four properties are write-only and only store the value; the host must set them before
    ''' InicializarControl or any button, since every database call and the product search read
    ''' these fields.
    ''' </summary>
    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Toma de los ajustes del programa el puerto (":21"), el usuario, la contraseña y la carpeta de
    ''' imágenes del servidor FTP de la página, y muestra la primera pestaña.
    ''' </summary>
    Public Sub InicializarControl()
        ' AppSettings returns Nothing for a missing key, so an absent setting reaches the
        ' publishing forms as Nothing instead of raising an error here.
        Dim Ajustes = Configuration.ConfigurationManager.AppSettings
        pPuertoFTPWeb = Ajustes("PuertoFTPWeb")
        pUsuarioFTPWeb = Ajustes("UsuarioFTPWeb")
        pPasswordFTPWeb = Ajustes("PasswordFTPWeb")
        pCarpetaImagesWeb = Ajustes("CarpetaImagesWeb")
        tcPaginaWeb.SelectedIndex = tpLOGO
    End Sub

#Region "Botones de control"
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Starts True, so with nothing checked, or only the logo and images checked, Aceptar
        ' reports success and closes; the two FTP publications never change it.
        Dim Registrado As Boolean = True
        If chbLogotipoModificado.Checked Then PublicarLogotipo()
        If chbImagenesModificadas.Checked Then PublicarImagenes()
        ' A plain assignment is enough here because this is the first registration and Registrado
        ' is still True.
        If chbPEModificados.Checked Then Registrado = RegistrarProductosEspeciales()
        If chbQSyO.Checked Then
            ' The call is the left operand of And, which evaluates both sides, so each checked
            ' section is registered even after an earlier failure; one False keeps Registrado
            ' False, e.g. products failed and this succeeds gives True And False = False.
            Registrado = oMantProductos.RegistrarQuienesSomosYOportunidadesWeb(pBaseDeDatos, pServidor,
                txtQuienesSomos1.Text, txtQuienesSomos2.Text, txtQuienesSomos3.Text, txtQuienesSomos4.Text, txtQuienesSomos5.Text, txtQuienesSomos6.Text, txtQuienesSomos7.Text,
                txtOportunidades1.Text, txtOportunidades2.Text, txtOportunidades3.Text, txtOportunidades4.Text, txtOportunidades5.Text, txtOportunidades6.Text, txtOportunidades7.Text,
                Elementos(dgvOportunidades)) And Registrado
        End If
        If chbAvisoModificado.Checked Then
            Registrado = oMantProductos.RegistrarAvisoDePrivacidadWeb(pBaseDeDatos, pServidor,
                txtADP1.Text, txtADP2.Text, txtADP3.Text, txtADP4.Text, txtADP5.Text, txtADP6.Text, txtADP7.Text,
                txtDPR1.Text, txtDPR2.Text, txtDPR3.Text, txtDPR4.Text, txtDPR5.Text, txtDPR6.Text, txtDPR7.Text, Elementos(dgvDPR),
                txtARCO1.Text, txtARCO2.Text, txtARCO3.Text, txtARCO4.Text, txtARCO5.Text, txtARCO6.Text, txtARCO7.Text, Elementos(dgvARCO)) And Registrado
        End If
        If chbContactoYPDP.Checked Then
            Registrado = oMantProductos.RegistrarContactoYPieDePaginaWeb(pBaseDeDatos, pServidor, txtDomicilio.Text, txtColonia.Text,
                txtMunicipio.Text, txtEstado.Text, txtPais.Text, txtCodigoDePais.Text, txtWhatsApp.Text, txtTelefono1.Text,
                txtTelefono2.Text, txtFacebook.Text, txtTwitter.Text, txtGooglePlus.Text, txtCorreo.Text, txtUbicacionGoogleMaps.Text) And Registrado
        End If
        ' On any failure the control stays open with every flag still checked, so pressing Aceptar
        ' again repeats each checked step, the publications included.
        If Registrado Then
            MsgBox("La información de la página web ha sido registrada", vbInformation, "PAGINA WEB")
            RaiseEvent CerrarElControl()
        End If
    End Sub

    ''' <summary>
    ''' Closes without registering or publishing anything.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        RaiseEvent CerrarElControl()
    End Sub
#End Region

#Region "Logotipo e imágenes"
    ''' <summary>
    ''' ImgLogotipo keeps the path of the local copy, which PublicarLogotipo hands to the publishing
    ''' form; the picture box only previews it.
    ''' </summary>
    Private Sub btnAgregarLogotipo_Click(sender As Object, e As EventArgs) Handles btnAgregarLogotipo.Click
        Dim Archivo As String = ElegirImagen()
        If Archivo = "" Then Exit Sub
        ImgLogotipo = Archivo
        pbLogotipo.Image = LeerImagen(Archivo)
        chbLogotipoModificado.Checked = True
    End Sub

    ''' <summary>
    ''' Unchecking the flag makes Aceptar skip the logo; the local copy is not deleted here.
    ''' </summary>
    Private Sub btnQuitarLogotipo_Click(sender As Object, e As EventArgs) Handles btnQuitarLogotipo.Click
        pbLogotipo.Image = Nothing
        ImgLogotipo = Nothing
        chbLogotipoModificado.Checked = False
    End Sub

    Private Sub chbMostrarLogotipo_CheckedChanged(sender As Object, e As EventArgs) Handles chbMostrarLogotipo.CheckedChanged
        pbLogotipo.Visible = chbMostrarLogotipo.Checked
    End Sub

    Private Sub btnImagenDeArchivoWeb_Click(sender As Object, e As EventArgs) Handles btnImagenDeArchivoWeb.Click
        Dim Archivo As String = ElegirImagen()
        If Archivo = "" Then Exit Sub
        ' The full local path is the image key, the item's Name and the item's image key, so
        ' btnQuitarImagenWeb finds both from the Name; the visible text is only the file name.
        ilImagenes.Images.Add(Archivo, LeerImagen(Archivo))
        lvImagenes.Items.Add(Archivo, Path.GetFileName(Archivo.Replace("\", "/")), Archivo)
        ' El carrusel de la página tiene cuatro imágenes (FS1 a FS4).
        btnImagenDeArchivoWeb.Enabled = lvImagenes.Items.Count < 4
        chbImagenesModificadas.Checked = True
    End Sub

    Private Sub btnQuitarImagenWeb_Click(sender As Object, e As EventArgs) Handles btnQuitarImagenWeb.Click
        ' lvElementoSeleccionado is -1 after a removal and keeps its last value when the selection
        ' is cleared, so this click acts on the last item picked.
        If lvElementoSeleccionado < 0 Then Exit Sub
        Dim Archivo As String = lvImagenes.Items(lvElementoSeleccionado).Name
        lvImagenes.Items.RemoveAt(lvElementoSeleccionado)
        ilImagenes.Images.RemoveByKey(Archivo)
        ' LeerImagen left no handle on the file, so the copy can be deleted even while its picture
        ' is shown.
        File.Delete(Archivo)
        pbImagenWeb.Image = Nothing
        lvElementoSeleccionado = -1
        ' With one image removed the list is below the limit of four again, so adding is
        ' re-enabled.
        btnImagenDeArchivoWeb.Enabled = True
        chbImagenesModificadas.Checked = True
    End Sub

    Private Sub lvImagenes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvImagenes.SelectedIndexChanged
        ' Deselecting also raises this event; leaving early keeps the previous index.
        If lvImagenes.SelectedIndices.Count = 0 Then Exit Sub
        lvElementoSeleccionado = lvImagenes.SelectedIndices(0)
        pbImagenWeb.Image = LeerImagen(lvImagenes.Items(lvElementoSeleccionado).Name)
    End Sub

    Private Sub chbMostrarImagenes_CheckedChanged(sender As Object, e As EventArgs) Handles chbMostrarImagenes.CheckedChanged
        lvImagenes.Visible = chbMostrarImagenes.Checked
        pbImagenWeb.Visible = chbMostrarImagenes.Checked
    End Sub

    ''' <summary>
    ''' Pide una imagen y devuelve una copia suya en la carpeta local de imágenes (con la ruta escrita con
    ''' "\", como la leen las formas que la publican, que la renombran y la borran al enviarla), o "" si no
    ''' se eligió ninguna.
    ''' </summary>
    Private Function ElegirImagen() As String
        ofd.Filter = "Imagen JPG|*.jpg;*.jpeg"
        ofd.FileName = ""
        If ofd.ShowDialog(Me) <> DialogResult.OK Then Return ""
        ' CreateDirectory does nothing when the folder already exists, so each pick can call it.
        Directory.CreateDirectory(pRutaDeImagenesWebLocales)
        Dim Copia As String = pRutaDeImagenesWebLocales & "\" & Path.GetFileName(ofd.FileName)
        ' Overwrite is on: picking a file whose name is already in the folder replaces that copy,
        ' whether it was the logo or a carousel image.
        File.Copy(ofd.FileName, Copia, True)
        Return Copia
    End Function

    ''' <summary>
    ''' La imagen del archivo, leída sin dejarlo abierto para que pueda borrarse al publicarla.
    ''' </summary>
    Private Function LeerImagen(ByVal Archivo As String) As Image
        ' The MemoryStream is not disposed because an Image made by FromStream needs its stream
        ' for its whole life.
        Return Image.FromStream(New MemoryStream(File.ReadAllBytes(Archivo)))
    End Function

    Private Sub PublicarLogotipo()
        ' The form receives everything through its properties and does the upload in
        ' GrabarProcesoRegistro; nothing it returns is read here.
        Dim frm As New frmRegistrarImagenLogotipoSP
        frm.BaseDeDatos = pBaseDeDatos
        frm.Servidor = pServidor
        frm.Logotipo = ImgLogotipo
        frm.CarpetaImagesWeb = pCarpetaImagesWeb
        frm.PuertoFTPWeb = pPuertoFTPWeb
        frm.UsuarioFTPWeb = pUsuarioFTPWeb
        frm.PasswordFTPWeb = pPasswordFTPWeb
        frm.RutaDeImagenesWebLocales = pRutaDeImagenesWebLocales
        frm.GrabarProcesoRegistro()
    End Sub

    Private Sub PublicarImagenes()
        ' The array is rebuilt from scratch in list order, growing by one per item; three images
        ' give ArrNImagenes(0 To 2), and an empty list leaves it Nothing.
        ArrNImagenes = Nothing
        For Each Imagen As ListViewItem In lvImagenes.Items
            ReDim Preserve ArrNImagenes(Imagen.Index)
            ArrNImagenes(Imagen.Index) = Imagen.Name
        Next
        Dim frm As New frmRegistrarImagenesFlexSlideSP
        frm.BaseDeDatos = pBaseDeDatos
        frm.Servidor = pServidor
        frm.ArrNImagenes = ArrNImagenes
        frm.CarpetaImagesWeb = pCarpetaImagesWeb
        frm.PuertoFTPWeb = pPuertoFTPWeb
        frm.UsuarioFTPWeb = pUsuarioFTPWeb
        frm.PasswordFTPWeb = pPasswordFTPWeb
        frm.RutaDeImagenesWebLocales = pRutaDeImagenesWebLocales
        frm.GrabarProcesoRegistro()
    End Sub
#End Region

#Region "Productos especiales"
    Private Sub btnBuscarProducto_Click(sender As Object, e As EventArgs) Handles btnBuscarProducto1.Click, btnBuscarProducto2.Click, btnBuscarProducto3.Click, btnBuscarProducto4.Click
        ' The button's position picks the slot: btnBuscarProducto3 gives i = 2, which fills
        ' lblProducto3, lblDescripcion3, lblPrecio3 and chbEliminar3.
        Dim i As Integer = Array.IndexOf({btnBuscarProducto1, btnBuscarProducto2, btnBuscarProducto3, btnBuscarProducto4}, sender)
        Dim Producto As String = BuscarProducto()
        ' An empty code, from a cancelled search or no choice, leaves the slot untouched.
        If Producto = "" Then Exit Sub
        Dim ds As DataSet = oMantProductos.DSDatosProductoWeb(pBaseDeDatos, pServidor, Producto, ListaDePreciosWeb)
        ' A product with no row for price list ListaDePreciosWeb also leaves the slot as it was.
        If ds.Tables("Producto").Rows.Count = 0 Then Exit Sub
        Dim Fila As DataRow = ds.Tables("Producto").Rows(0)
        Dim Productos = {lblProducto1, lblProducto2, lblProducto3, lblProducto4}, Descripciones = {lblDescripcion1, lblDescripcion2, lblDescripcion3, lblDescripcion4}
        Dim Precios = {lblPrecio1, lblPrecio2, lblPrecio3, lblPrecio4}, Eliminar = {chbEliminar1, chbEliminar2, chbEliminar3, chbEliminar4}
        Productos(i).Text = Producto
        Descripciones(i).Text = Fila("Descripcion").ToString.Trim
        ' A price of 1234.5 shows as $1,234.50.
        Precios(i).Text = Format(Fila("Precio"), "$#,##0.00")
        ' Choosing a product for a slot clears its delete mark, which also raises
        ' chbEliminar_CheckedChanged.
        Eliminar(i).Checked = False
        chbPEModificados.Checked = True
    End Sub

    Private Sub chbEliminar_CheckedChanged(sender As Object, e As EventArgs) Handles chbEliminar1.CheckedChanged, chbEliminar2.CheckedChanged, chbEliminar3.CheckedChanged, chbEliminar4.CheckedChanged
        ' Checking or unchecking a delete mark both count as a change to register.
        chbPEModificados.Checked = True
    End Sub

    Private Function BuscarProducto() As String
        Dim strProductoBuscado As String = ""
        Dim frmBuscarProd As New frmBuscarProducto
        With frmBuscarProd
            .UcBuscarP1.BaseDeDatos = pBaseDeDatos
            .UcBuscarP1.Servidor = pServidor
            .UcBuscarP1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscarP1.InicializarControl()
            ' ShowDialog needs a form that is not yet visible, so it is hidden first.
            .Visible = False
            .StartPosition = FormStartPosition.CenterScreen
            .ShowDialog(Me)
            ' CerrarPorEscape is shared state set by the search form; it is cleared right after
            ' reading so the next search does not inherit an Escape.
            If CerrarPorEscape = False AndAlso Len(.UcBuscarP1.NumeroDeRegistro) > 0 Then
                strProductoBuscado = .UcBuscarP1.NumeroDeRegistro
            End If
            CerrarPorEscape = False
        End With
        ' A form shown with ShowDialog is not disposed on closing, so it is disposed here once its
        ' value has been read.
        frmBuscarProd.Dispose()
        Return strProductoBuscado
    End Function

    ''' <summary>
    ''' Registra los cuatro productos; un lugar vacío o marcado para eliminar va sin producto.
    ''' </summary>
    Private Function RegistrarProductosEspeciales() As Boolean
        ' A List(Of Object) lets each slot hold either a code string or DBNull.Value.
        Dim Productos As New List(Of Object)
        For Each Lugar In {(lblProducto1, chbEliminar1), (lblProducto2, chbEliminar2), (lblProducto3, chbEliminar3), (lblProducto4, chbEliminar4)}
            ' Example: with slot 1 empty and slot 3 marked, the first and third arguments are
            ' DBNull and the other two carry their codes.
            Productos.Add(If(Lugar.Item1.Text = "" OrElse Lugar.Item2.Checked, DBNull.Value, CObj(Lugar.Item1.Text)))
        Next
        Dim dr As SqlClient.SqlDataReader = oMantProductos.RegistrarProductosEspecialesWeb(pBaseDeDatos, pServidor, Productos(0), Productos(1), Productos(2), Productos(3), pNombreDeUsuario)
        ' The reader is expected to return one row with Resultado and, when that is not "OK", a
        ' Codigo de error that is shown to the user.
        dr.Read()
        ' Assigning to the function name sets the return value; False here makes Aceptar keep the
        ' control open.
        RegistrarProductosEspeciales = dr("Resultado") = "OK"
        If Not RegistrarProductosEspeciales Then MsgBox(dr("Codigo de error"), vbExclamation, "PRODUCTOS ESPECIALES NO REGISTRADOS")
        dr.Close()
    End Function
#End Region

#Region "Textos y listas"
    Private Sub QSyO_Modificado(sender As Object, e As EventArgs) Handles txtQuienesSomos1.TextChanged, txtQuienesSomos2.TextChanged, txtQuienesSomos3.TextChanged, txtQuienesSomos4.TextChanged, txtQuienesSomos5.TextChanged, txtQuienesSomos6.TextChanged, txtQuienesSomos7.TextChanged,
            txtOportunidades1.TextChanged, txtOportunidades2.TextChanged, txtOportunidades3.TextChanged, txtOportunidades4.TextChanged, txtOportunidades5.TextChanged, txtOportunidades6.TextChanged, txtOportunidades7.TextChanged,
            dgvOportunidades.CellValueChanged, dgvOportunidades.RowsRemoved
        ' Any change, typed or set from code, checks the flag; removing a list row also counts.
        chbQSyO.Checked = True
    End Sub

    Private Sub Aviso_Modificado(sender As Object, e As EventArgs) Handles txtADP1.TextChanged, txtADP2.TextChanged, txtADP3.TextChanged, txtADP4.TextChanged, txtADP5.TextChanged, txtADP6.TextChanged, txtADP7.TextChanged,
            txtDPR1.TextChanged, txtDPR2.TextChanged, txtDPR3.TextChanged, txtDPR4.TextChanged, txtDPR5.TextChanged, txtDPR6.TextChanged, txtDPR7.TextChanged,
            txtARCO1.TextChanged, txtARCO2.TextChanged, txtARCO3.TextChanged, txtARCO4.TextChanged, txtARCO5.TextChanged, txtARCO6.TextChanged, txtARCO7.TextChanged,
            dgvDPR.CellValueChanged, dgvDPR.RowsRemoved, dgvARCO.CellValueChanged, dgvARCO.RowsRemoved
        chbAvisoModificado.Checked = True
    End Sub

    Private Sub Contacto_Modificado(sender As Object, e As EventArgs) Handles txtDomicilio.TextChanged, txtColonia.TextChanged, txtMunicipio.TextChanged, txtEstado.TextChanged, txtPais.TextChanged,
            txtCodigoDePais.TextChanged, txtWhatsApp.TextChanged, txtTelefono1.TextChanged, txtTelefono2.TextChanged, txtFacebook.TextChanged, txtTwitter.TextChanged,
            txtGooglePlus.TextChanged, txtCorreo.TextChanged, txtUbicacionGoogleMaps.TextChanged
        chbContactoYPDP.Checked = True
    End Sub

    ''' <summary>
    ''' Agrega un elemento al final de la lista y deja su descripción en edición.
    ''' </summary>
    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregarO.Click, btnAgregarDPR.Click, btnAgregarARCO.Click
        Dim dgv As DataGridView = ListaDe(sender)
        ' Column 0 holds the position, so with two rows the new one is numbered 3; column 1, the
        ' description, starts empty.
        dgv.Rows.Add(dgv.Rows.Count + 1, "")
        dgv.CurrentCell = dgv.Rows(dgv.Rows.Count - 1).Cells(1)
        ' BeginEdit(True) selects the cell's contents so that typing replaces them.
        dgv.BeginEdit(True)
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditarO.Click, btnEditarDPR.Click, btnEditarARCO.Click
        Dim dgv As DataGridView = ListaDe(sender)
        If dgv.CurrentRow Is Nothing Then Exit Sub
        dgv.CurrentCell = dgv.CurrentRow.Cells(1)
        dgv.BeginEdit(True)
    End Sub

    ''' <summary>
    ''' Quita el elemento seleccionado y numera de nuevo los que siguen.
    ''' </summary>
    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrarO.Click, btnBorrarDPR.Click, btnBorrarARCO.Click
        Dim dgv As DataGridView = ListaDe(sender)
        If dgv.CurrentRow Is Nothing Then Exit Sub
        ' Rows.Remove raises RowsRemoved, which checks the modified flag of the list's section.
        dgv.Rows.Remove(dgv.CurrentRow)
        ' Renumbers every row from 1: deleting row 2 of 4 leaves 1, 2, 3.
        For Each Renglon As DataGridViewRow In dgv.Rows
            Renglon.Cells(0).Value = Renglon.Index + 1
        Next
    End Sub

    Private Function ListaDe(ByVal Boton As Object) As DataGridView
        If Boton Is btnAgregarO OrElse Boton Is btnEditarO OrElse Boton Is btnBorrarO Then Return dgvOportunidades
        If Boton Is btnAgregarDPR OrElse Boton Is btnEditarDPR OrElse Boton Is btnBorrarDPR Then Return dgvDPR
        ' Any sender not matched above gets dgvARCO, including the three ARCO buttons.
        Return dgvARCO
    End Function

    ''' <summary>
    ''' Las descripciones de la lista, en orden, o Nothing si está vacía.
    ''' </summary>
    Private Function Elementos(ByVal dgv As DataGridView) As Object
        ' EndEdit commits a cell still being typed, so its text is included.
        dgv.EndEdit()
        If dgv.Rows.Count = 0 Then Return Nothing
        ' Empty cells become ""; the result is a String array returned as Object, e.g. three rows
        ' give their three descriptions in row order.
        Return dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(If(r.Cells(1).Value, ""))).ToArray()
    End Function
#End Region

End Class
