' Loads stored data into the product maintenance control. One routine builds a combo plus parallel
' lookup arrays from a "TdeM" table. Another copies the first "Productos" row into the form, then
' fills the serial-number grid from "Series" and the kit grid from "Kit", querying each kit
' component's description. A third loads web text fields and product photos, writing each photo to
' a JPG in the startup folder. The combo lookups rely on class-level arrays whose positions line
' up with their combos' item order, as LlenarComboTdMDS keeps for the lists it builds.
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports evdeRia
Imports clsCapturarPrecios
Imports clsBuscarP
Imports clsProcGenerales
Imports clsBuscarCodProdSAT
Imports System.Data.SqlClient
Imports garleraMantPorcGenerales

Partial Public Class ucMantProductos33
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Resets every ByRef array to one element, so an empty table or one with only null
    ''' descriptions returns single-element arrays holding default values beside an empty combo.
    ''' Rows with a null Descripcion are skipped entirely, which keeps each array index equal to its
    ''' combo index: with rows 0 valid, 1 null and 2 valid, row 2 lands at index 1 in the combo and
    ''' in all five arrays.
    ''' </summary>
    Private Sub LlenarComboTdMDS(ByRef Combo As ComboBox, ByRef Array() As String, ByRef ArrTdMC() As Decimal, _
ByRef ArrTdMV() As Decimal, ByRef ArrTdMDec() As Integer, ByRef ArrTdMPV As Object(), ByVal dsData As DataSet)
        ' Counts the rows kept so far and serves as the shared index into the combo and every
        ' array.
        Dim A As Integer = 0

        ReDim Array(0)
        ReDim ArrTdMC(0)
        ReDim ArrTdMV(0)
        ReDim ArrTdMDec(0)
        ReDim ArrTdMPV(0)

        Combo.Items.Clear()
        If dsData.Tables("TdeM").Rows.Count > 0 Then
            For Each row As DataRow In dsData.Tables("TdeM").Rows
                If Not IsDBNull(row("Descripcion")) Then
                    ' ReDim Preserve grows each array by one slot while keeping earlier entries,
                    ' so all five arrays stay the same length as the combo's item list.
                    ReDim Preserve Array(A)
                    Array(A) = row("Moneda")
                    Combo.Items.Add(row("Descripcion").ToString.Trim)

                    ReDim Preserve ArrTdMC(A)
                    ArrTdMC(A) = row("ValorDeCompra")

                    ReDim Preserve ArrTdMV(A)
                    ArrTdMV(A) = row("ValorDeVenta")

                    ReDim Preserve ArrTdMDec(A)
                    ArrTdMDec(A) = row("Decimales")

                    ReDim Preserve ArrTdMPV(A)
                    ArrTdMPV(A) = row("PorcentajeVariacion")
                    A += 1
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Reads only row 0 of "Productos". For each field it clears the control first and then fills
    ''' it when the value is present. Series and kit grids are rebuilt from their own tables even
    ''' when "Productos" is empty.
    ''' </summary>
    Private Sub MoverDatosDelProductoAlFormulario(ByVal dsProductos As DataSet)
        Dim B As Integer = 0
        ' The wait cursor is set back to the default at the end of the method.
        Cursor = Cursors.WaitCursor
        If dsProductos.Tables("Productos").Rows.Count > 0 Then
            ' DBNull.ToString returns an empty string, so a null description ends up as "" through
            ' the length test.
            txtNombre.Text = IIf(Len(dsProductos.Tables("Productos").Rows(0).Item("Descripcion").ToString.Trim) = 0, "", dsProductos.Tables("Productos").Rows(0).Item("Descripcion").ToString.Trim)

            txtCveProductoSAT.Text = IIf(Len(dsProductos.Tables("Productos").Rows(0).Item("ClaveProdServ").ToString.Trim) = 0, "", dsProductos.Tables("Productos").Rows(0).Item("ClaveProdServ").ToString.Trim)
            txtDescProductoSAT.Text = IIf(Len(dsProductos.Tables("Productos").Rows(0).Item("DescClaveProdServ").ToString.Trim) = 0, "", dsProductos.Tables("Productos").Rows(0).Item("DescClaveProdServ").ToString.Trim)

            ' These three columns are used directly as the IIf condition, so they are expected to
            ' hold Boolean values.
            chkProductoCancelado.CheckState = IIf(dsProductos.Tables("Productos").Rows(0).Item("Producto cancelado"), CheckState.Checked, CheckState.Unchecked)
            chkKitArmado.CheckState = IIf(dsProductos.Tables("Productos").Rows(0).Item("Kit armado"), CheckState.Checked, CheckState.Unchecked)
            chkManejaNumerosDeSerie.CheckState = IIf(dsProductos.Tables("Productos").Rows(0).Item("Maneja numeros de serie"), CheckState.Checked, CheckState.Unchecked)

            txtObservaciones.Text = IIf(Len(dsProductos.Tables("Productos").Rows(0).Item("Observaciones").ToString.Trim) = 0, "", dsProductos.Tables("Productos").Rows(0).Item("Observaciones").ToString.Trim)
            txtCodigoAlterno.Text = IIf(Len(dsProductos.Tables("Productos").Rows(0).Item("Codigo de barras").ToString.Trim) = 0, "", dsProductos.Tables("Productos").Rows(0).Item("Codigo de barras").ToString.Trim)

            ' Clearing the text first keeps a null field from leaving the previous product's
            ' selection in the combo.
            cmbPresentacion.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Presentacion")) Then
                cmbPresentacion.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrPresentacion, dsProductos.Tables("Productos").Rows(0).Item("Presentacion"), True)
            End If
            ' Quantities show three decimals with thousands separators, e.g. 1234.5 becomes
            ' "1,234.500".
            txtContenido.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Contenido de la presentacion").ToString.Trim), _
                                    "", Format(dsProductos.Tables("Productos").Rows(0).Item("Contenido de la presentacion"), "#,##0.000"))

            cmbMedida.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("ClaveUnidad")) Then
                ' Unit and currency lookups pass False as the last argument, unlike the other
                ' combos, which pass True.
                cmbMedida.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrMedida, _
                                        dsProductos.Tables("Productos").Rows(0).Item("ClaveUnidad"), False)
            End If

            txtSubProducto.Text = ""
            txtNombreSubProducto.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("SubProducto")) Then
                txtSubProducto.Text = dsProductos.Tables("Productos").Rows(0).Item("SubProducto").ToString.Trim
                ' The code goes into one box and the name found for it into the box beside it; the
                ' similar-product fields below follow the same pattern.
                txtNombreSubProducto.Text = BuscarNombreDelProducto(dsProductos.Tables("Productos").Rows(0).Item("SubProducto"))
            End If

            cmbMarca.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Marca")) Then
                cmbMarca.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrMarca, dsProductos.Tables("Productos").Rows(0).Item("Marca"), True)
            End If

            cmbDepartamento.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Departamento")) Then
                cmbDepartamento.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrDepartamento, dsProductos.Tables("Productos").Rows(0).Item("Departamento"), True)
            End If

            cmbFamilia.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Familia")) Then
                cmbFamilia.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrFamilia, dsProductos.Tables("Productos").Rows(0).Item("Familia"), True)
            End If

            cmbProveedor.Text = ""
            ' IsNumeric screens out null and non-numeric values, and a value of zero is treated as
            ' no provider, so the combo stays blank in both cases.
            If IsNumeric(dsProductos.Tables("Productos").Rows(0).Item("Proveedor")) Then
                If dsProductos.Tables("Productos").Rows(0).Item("Proveedor") > 0 Then
                    cmbProveedor.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrProveedor, dsProductos.Tables("Productos").Rows(0).Item("Proveedor"), True)
                End If
            End If

            txtModelo.Text = IIf(Len(dsProductos.Tables("Productos").Rows(0).Item("Modelo").ToString.Trim) = 0, "", dsProductos.Tables("Productos").Rows(0).Item("Modelo").ToString.Trim)

            cmbColor.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Color")) Then
                cmbColor.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrColor, dsProductos.Tables("Productos").Rows(0).Item("Color"), True)
            End If

            cmbTalla.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Talla")) Then
                cmbTalla.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrTalla, dsProductos.Tables("Productos").Rows(0).Item("Talla"), True)
            End If

            txtProductoS1.Text = ""
            txtDescripcionPS1.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Producto similar 1")) Then
                txtProductoS1.Text = dsProductos.Tables("Productos").Rows(0).Item("Producto similar 1")
                txtDescripcionPS1.Text = BuscarNombreDelProducto(dsProductos.Tables("Productos").Rows(0).Item("Producto similar 1"))
            End If

            txtProductoS2.Text = ""
            txtDescripcionPS2.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Producto similar 2")) Then
                txtProductoS2.Text = dsProductos.Tables("Productos").Rows(0).Item("Producto similar 2")
                txtDescripcionPS2.Text = BuscarNombreDelProducto(dsProductos.Tables("Productos").Rows(0).Item("Producto similar 2"))
            End If

            txtProductoS3.Text = ""
            txtDescripcionPS3.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Producto similar 3")) Then
                txtProductoS3.Text = dsProductos.Tables("Productos").Rows(0).Item("Producto similar 3")
                txtDescripcionPS3.Text = BuscarNombreDelProducto(dsProductos.Tables("Productos").Rows(0).Item("Producto similar 3"))
            End If

            cmbTipoDeMoneda.Text = ""
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Moneda")) Then
                cmbTipoDeMoneda.SelectedIndex = mdlProcesosGenerales.oProcGenerales.BuscaDescripcionDeCombo(ArrTipoDeMoneda, dsProductos.Tables("Productos").Rows(0).Item("Moneda"), False)
            End If
            ' A stored 1500 shows as "$1,500.00"; a null shows as plain "0.00" without the
            ' currency sign.
            txtPrecioDeLista.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Precio de lista")), "0.00", _
                                    Format(dsProductos.Tables("Productos").Rows(0).Item("Precio de lista"), "$###,###,###,##0.00"))

            txtDcto1.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Descuento1")), "0.00", _
                                Format(dsProductos.Tables("Productos").Rows(0).Item("Descuento1"), "$###,###,###,##0.00"))
            txtDcto2.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Descuento2")), "0.00", _
Format(dsProductos.Tables("Productos").Rows(0).Item("Descuento2"), "$###,###,###,##0.00"))
            txtDcto3.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Descuento3")), "0.00", _
Format(dsProductos.Tables("Productos").Rows(0).Item("Descuento3"), "$###,###,###,##0.00"))
            txtDcto4.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Descuento4")), "0.00", _
Format(dsProductos.Tables("Productos").Rows(0).Item("Descuento4"), "$###,###,###,##0.00"))
            txtDcto5.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Descuento5")), "0.00", _
Format(dsProductos.Tables("Productos").Rows(0).Item("Descuento5"), "$###,###,###,##0.00"))

            txtCostoUnitario.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Precio unitario")), "0.00", _
Format(dsProductos.Tables("Productos").Rows(0).Item("Precio unitario"), "$###,###,###,##0.00"))

            ' Order matters here: the price and discount boxes above must be filled before these
            ' calls copy them into the capture control. txtProducto is not set by this method, so
            ' it must already hold the product code.
            UcCapturarPrecios1.Producto = txtProducto.Text
            MoverPdLyDescuentosACaptura()
            MoverCostoUnitarioACaptura()
            LlenarListasDePrecios(False)

            ' Defaults first, so null stock values show 0 and a null shelf shows blank.
            txtStockMinimo.Text = 0
            txtStockMaximo.Text = 0
            txtExistencia.Text = 0
            txtAnaquel.Text = ""

            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Stock minimo")) Then
                txtStockMinimo.Text = dsProductos.Tables("Productos").Rows(0).Item("Stock minimo")
            End If
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Stock maximo")) Then
                txtStockMaximo.Text = dsProductos.Tables("Productos").Rows(0).Item("Stock maximo")
            End If
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Existencia")) Then
                txtExistencia.Text = dsProductos.Tables("Productos").Rows(0).Item("Existencia")
            End If
            If Not IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Anaquel")) Then
                txtAnaquel.Text = dsProductos.Tables("Productos").Rows(0).Item("Anaquel")
            End If

            ' Uses Trim rather than Format, so the increment factor appears as stored instead of
            ' being rounded to two decimals.
            txtPorcentajeDeIncremento.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Factor a incrementar en precio sugerido")), _
            "0.00", Trim(dsProductos.Tables("Productos").Rows(0).Item("Factor a incrementar en precio sugerido")))

            cmbFactorDeRedondeo.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Factor de redondeo en precio sugerido")), _
            "0.00", Format(dsProductos.Tables("Productos").Rows(0).Item("Factor de redondeo en precio sugerido"), "0.00"))

            txtUsuario.Text = IIf(IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Usuario")), "", dsProductos.Tables("Productos").Rows(0).Item("Usuario"))

            If IsDBNull(dsProductos.Tables("Productos").Rows(0).Item("Fecha de actualizacion")) Then
                txtFechaDeActualizacion.Text = ""
            Else
                ' The date goes through its string form and CDate, then displays as
                ' day/month/year.
                txtFechaDeActualizacion.Text = Format(CDate(dsProductos.Tables("Productos").Rows(0).Item("Fecha de actualizacion").ToString.Trim), _
                                "dd/MM/yyyy")
            End If
        End If

        Dim Arr() As String
        ' Builds one grid row per serial record. Column one is a running number starting at 1, the
        ' next is the serial or blank, then three Si/No flags, and last the record value.
        If dsProductos.Tables("Series").Rows.Count > 0 Then
            ' CantNdS keeps the serial count in a class field for other routines of the control.
            CantNdS = dsProductos.Tables("Series").Rows.Count
            B = 0
            DefinirGridSeriesRegistradas(CantNdS)
            For Each row As DataRow In dsProductos.Tables("Series").Rows
                ReDim ArrNumDeSerie(6, CantNdS)
                With dgvSeriesRegistradas
                    Arr = {B + 1, IIf(IsDBNull(row("Serie")), "", row("Serie").ToString), IIf(row("Vendido"), "Si", "No"), _
                                    IIf(row("Devuelto"), "Si", "No"), IIf(row("Cancelado"), "Si", "No"), row("Registro")}
                    .Rows.Add(Arr)
                    B += 1
                End With
            Next
        End If

        ' Resetting here makes the kit checkbox follow whether "Kit" has rows, overriding the
        ' value taken from "Productos" above.
        chkKitArmado.CheckState = CheckState.Unchecked
        dgvProductosKit.Rows.Clear()
        If dsProductos.Tables("Kit").Rows.Count > 0 Then
            chkKitArmado.CheckState = CheckState.Checked
            CantPdK = dsProductos.Tables("Kit").Rows.Count
            B = 0
            Dim RsDatosP As SqlDataReader = Nothing
            DefinirGridProductosDeKit(CantPdK)
            For Each row As DataRow In dsProductos.Tables("Kit").Rows
                With dgvProductosKit
                    ' Setting RowCount to the same total on each pass leaves exactly one grid row
                    ' per kit entry, and B selects the row being filled.
                    .RowCount = CantPdK
                    .Item(pk_Producto, B).Value = row.Item("Producto de kit")
                    ' Each component's description is fetched with its own reader, which is closed
                    ' before the next component is queried. When no row comes back, the
                    ' description cell stays empty.
                    RsDatosP = mdlDefinicionesGlobales.oMantProductos.ConsultaDatosProducto(mdlDefinicionesGlobales.pBaseDeDatos, mdlDefinicionesGlobales.pServidor, _
                            row.Item("Producto de kit").ToString.Trim)
                    If RsDatosP.HasRows Then
                        RsDatosP.Read()
                        .Item(pk_Descripcion, B).Value = Trim(RsDatosP.Item("Descripcion"))
                    End If
                    RsDatosP.Close()

                    ' A quantity of 2.5 shows as "2.500".
                    .Item(pk_Cantidad, B).Value = Format(row.Item("Cantidad de productos"), "###,###,##0.000")
                    B = B + 1
                End With
            Next
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the web description and PDF boxes from "ProductoWeb" and the image list from
    ''' "Imagenes". Either table may be missing from the DataSet, in which case its controls are
    ''' just left cleared.
    ''' </summary>
    Private Sub MoverDatosDelProductoWebAlFormulario(ByVal dsPagWeb As DataSet)
        Cursor = Cursors.WaitCursor
        Dim B As Integer = 0
        ' Clearing first means a missing or empty "ProductoWeb" table leaves these boxes blank
        ' rather than holding the previous product's text.
        txtDescripcionEspecifica.Text = ""
        txtInstructivoPDF.Text = ""
        txtInformacionTecnicaPDF.Text = ""

        If dsPagWeb.Tables.Contains("ProductoWeb") Then
            If dsPagWeb.Tables("ProductoWeb").Rows.Count > 0 Then
                Dim row As DataRow = Nothing
                row = dsPagWeb.Tables("ProductoWeb").Rows(0)

                txtDescripcionEspecifica.Text = row("DescripcionEspecifica").ToString.Trim
                txtInstructivoPDF.Text = row("InstructivoPDF").ToString.Trim
                txtInformacionTecnicaPDF.Text = row("InformacionTecnicaPDF").ToString.Trim
            End If
        End If

        ' Clearing both lists together keeps position B in the ImageList matching item B in the
        ' ListView.
        lvImagenes.Items.Clear()
        ilImagenes.Images.Clear()
        If dsPagWeb.Tables.Contains("Imagenes") Then
            If dsPagWeb.Tables("Imagenes").Rows.Count > 0 Then
                For Each row As DataRow In dsPagWeb.Tables("Imagenes").Rows
                    Dim strArchivoI As String = ""
                    Dim strRutaArchivoI As String = ""
                    Dim bytesArchivoI() As Byte = Nothing
                    Dim bytesArchivoIo() As Byte = Nothing
                    If Not IsDBNull(row("Fotografia")) Then
                        ' Each image is keyed by its row position, so key "0" is the first photo,
                        ' "1" the second, and so on.
                        ilImagenes.Images.Add(CStr(B), mdlProcesosGenerales.oProcGenerales.Bytes2Image(row("Fotografia")))

                        bytesArchivoI = row("Fotografia")
                        ' For product "A100" at position 2 this gives "IMGA1002.jpg" in the
                        ' application's startup folder.
                        strArchivoI = "IMG" & row("Producto").ToString.Trim & B.ToString.Trim & ".jpg"
                        strRutaArchivoI = System.IO.Path.Combine(Application.StartupPath, strArchivoI)
                        Dim msI As New System.IO.MemoryStream(bytesArchivoI)
                        ' FileMode.Create replaces any file of the same name, so reloading the
                        ' same product overwrites its earlier image files.
                        Dim fsI As New System.IO.FileStream(strRutaArchivoI, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.ReadWrite)
                        msI.WriteTo(fsI)
                        fsI.Flush()
                        fsI.Close()
                        msI.Close()
                    Else
                        ' A row without a photo keeps its place in the list with the no-image picture.
                        ilImagenes.Images.Add(CStr(B), My.Resources.sinimagen)
                    End If

                    ' Every item is labelled with the current product code. ImageIndex B points to
                    ' the image added on this pass, whether a photo or the no-image picture. For
                    ' rows without a photo the file name stays empty.
                    Dim Item As New ListViewItem
                    Item.Text = txtProducto.Text.Trim
                    Item.ImageKey = strArchivoI.Trim
                    Item.ImageIndex = B
                    lvImagenes.Items.Add(Item)
                    B = B + 1
                Next
            End If
        End If

        Cursor = Cursors.Default
    End Sub

End Class
