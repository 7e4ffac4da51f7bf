''' <summary>
''' Gathers the addenda data for one invoice, lets the user complete it, then builds and records it.
''' The host assigns the write-only properties (connection, series, folio, document type, line
''' matrix, tax arrays, totals), calls InicializarControl, and waits for SalirDeAddenda; CodigoDeFin
''' then holds OK or CANCELADO. Initialization loads the catalog DataSet, fills the currency,
''' provider type and distribution center combos alongside parallel key arrays, and copies the line
''' matrix into the grid. Picking a distribution center loads its localities, and picking a locality
''' loads its plants, each query keyed by the SAP company shown in tbSociedadSAP. Accepting
''' validates the form, then hands the form values and the Factura through Total fields to
''' ArmarAddenda, GenerarAddaRenmeno and GrabarAddendaRenmeno, in that order.
''' </summary>
Public Class ucAddaRenmeno

    Dim pNombreXML As String = ""

    Dim pAlmacen As Integer = 0

    Dim pServidor As String = ""
    Dim pBaseDeDatos As String = ""

    Dim pSerie As String = ""
    Dim pFolio As String = ""
    Dim pTipoDeDocumento As String = ""
    ''' <summary>
    ''' Line matrix from the host, indexed (column, row); the gc_ constants below name positions in
    ''' its first dimension.
    ''' </summary>
    Dim pDetalle As Object(,) = Nothing

    ''' <summary>
    ''' Per-line withheld and transferred tax tables, 501 empty slots by default; the aDetImpRet and
    ''' aDetImpTra setters replace them whole, and btnAceptar_Click passes them to ArmarAddenda
    ''' without changing them.
    ''' </summary>
    Dim pDetImpRet As Object()(,) = New Object(500)(,) {}
    Dim pDetImpTra As Object()(,) = New Object(500)(,) {}

    ''' <summary>
    ''' Outcome reported to the host: it becomes OK only in an accepted btnAceptar_Click, and is set
    ''' to CANCELADO by cancel, by Escape on the control, or by disposal while ClickEnRegistrar is
    ''' False.
    ''' </summary>
    Dim pCodigoDeFin As String = "CANCELADO"

    Public Event SalirDeAddenda()

    Dim Cargando As Boolean = True

    Dim pSubTotal As Decimal = 0
    Dim pTotal As Decimal = 0
    Dim Traslados As Decimal = 0
    Dim Retenciones As Decimal = 0


    Dim DS As DataSet           'para la información general
    Dim DSL As DataSet          'Para las localidades
    Dim DSPlantas As DataSet 'Para las plantas

    ''' <summary>
    ''' Key arrays kept parallel to the combos: entry i holds the key of combo item i because both
    ''' are filled from the same rows in the same order, so a combo's SelectedIndex indexes its
    ''' array directly. arrCDDID and arrCDDSS both follow cbCentrosDeDistribucion.
    ''' </summary>
    Dim arrTDM() As String
    Dim arrTDP() As String
    Dim arrTDD() As String
    Dim arrCDDID() As String
    Dim arrCDDSS() As String
    Dim arrLOC() As String
    Dim arrPLA() As String

    Dim oConsAddaRenmeno As New evdeRia.clsConsAddendaRenmeno
    Dim oAddendaRenmeno As New evdeRia.clsAddendaRenmeno

    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales

    Dim ClickEnRegistrar As Boolean = False

    ''' <summary>
    ''' Column positions in pDetalle's first dimension; gc_Columnas is the count of them.
    ''' </summary>
    Const gc_Secuencia As Integer = 0
    Const gc_Producto As Integer = 1
    Const gc_ClaveProdServ As Integer = 2
    Const gc_Descripcion As Integer = 3
    Const gc_Cantidad As Integer = 4
    Const gc_Unidad As Integer = 5
    Const gc_ClaveUnidad As Integer = 6
    Const gc_PrecioXUnidad As Integer = 7
    Const gc_ImpuestosRetenidos As Integer = 8
    Const gc_ImpuestosTrasladados As Integer = 9
    Const gc_PrecioXUnidadSI As Integer = 10
    Const gc_TotalSI As Integer = 11
    Const gc_Total As Integer = 12
    Const gc_Descuento As Integer = 13
    Const gc_PrecioMenosDescuento As Integer = 14
    Const gc_NumeroDeSerie As Integer = 15
    Const gc_ImpRet As Integer = 16
    Const gc_ImpTra As Integer = 17
    Const gc_AportacionLibre As Integer = 18
    Const gc_ValorSignificativo As Integer = 19
    Const gc_ListaSeleccionada As Integer = 20
    Const gc_ValorEnPuntos As Integer = 21
    Const gc_PermitirFracciones As Integer = 22
    Const gc_Modificar As Integer = 23
    Const gc_Borrar As Integer = 24
    Const gc_Columnas As Integer = 25

    ''' <summary>
    ''' Addenda parts shared by the three calls in btnAceptar_Click: the same fields go to
    ''' ArmarAddenda, then GenerarAddaRenmeno, then GrabarAddendaRenmeno, so whatever the first call
    ''' leaves in them is what the next two generate and store.
    ''' </summary>
    Dim Factura As clsRenmeno.Renmeno.Factura
    Dim Moneda As clsRenmeno.Renmeno.Factura.Moneda
    Dim Proveedor As clsRenmeno.Renmeno.Factura.Proveedor
    Dim Entrega As clsRenmeno.Renmeno.Factura.Entrega
    Dim Detalle As clsRenmeno.Renmeno.Factura.Detalles.Detalle
    Dim Descuentos As clsRenmeno.Renmeno.Factura.Descuentos
    Dim Subtotal As clsRenmeno.Renmeno.Factura.Subtotal
    Dim Traslado As clsRenmeno.Renmeno.Factura.Traslados.Traslado
    Dim Retencion As clsRenmeno.Renmeno.Factura.Retenciones.Retencion
    Dim Total As clsRenmeno.Renmeno.Factura.Total

    Public WriteOnly Property NombreXML As String
        Set(value As String)
            pNombreXML = value
        End Set
    End Property

    Public WriteOnly Property Almacen As Integer
        Set(value As Integer)
            pAlmacen = value
        End Set
    End Property

    Public WriteOnly Property Servidor As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property aSerie As String
        Set(value As String)
            pSerie = value
        End Set
    End Property

    Public WriteOnly Property aFolio As String
        Set(value As String)
            pFolio = value
        End Set
    End Property

    Public WriteOnly Property aTipoDeDocumento As String
        Set(value As String)
            pTipoDeDocumento = value
        End Set
    End Property

    ''' <summary>
    ''' The value must be a two-dimensional Object array, since it is assigned to pDetalle's
    ''' Object(,) type; LlenarGridDetalle takes UBound of both dimensions, so it has to be set
    ''' before InicializarControl.
    ''' </summary>
    Public WriteOnly Property aDetalle As Object
        Set(value As Object)
            pDetalle = value
        End Set
    End Property

    Public WriteOnly Property aDetImpRet As Object
        Set(value As Object)
            pDetImpRet = value
        End Set
    End Property

    Public WriteOnly Property aDetImpTra As Object
        Set(value As Object)
            pDetImpTra = value
        End Set
    End Property

    Public WriteOnly Property aSubTotal As Decimal
        Set(value As Decimal)
            pSubTotal = value
        End Set
    End Property

    Public WriteOnly Property aTotal As Decimal
        Set(value As Decimal)
            pTotal = value
        End Set
    End Property

    Public Property CodigoDeFin As String
        Get
            Return pCodigoDeFin
        End Get
        Set(value As String)
            pCodigoDeFin = value
        End Set
    End Property


    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure; only when all pass is the addenda
    ''' built and stored. An empty folio blocks acceptance without showing any message.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim todoOK As Boolean = True

        If tbFolio.Text.Trim = "" Then
            todoOK = False
        End If

        If todoOK Then
            If cbTipoDeMoneda.SelectedIndex = -1 Then
                todoOK = False
                MsgBox("Debe seleccionar un tipo de moneda.", MsgBoxStyle.Information, "TIPO DE MONEDA")
            End If
        End If

        If todoOK Then
            ' Blocks an exchange rate equal to zero; the text is converted to a number for this
            ' comparison.
            If tbTipoDeCambio.Text = 0 Then
                todoOK = False
                MsgBox("El tipo de cambio debe ser al menos $1.00", MsgBoxStyle.Information, "TIPO DE CAMBIO")
            End If
        End If


        If todoOK Then
            If cbTiposDeProveedor.SelectedIndex = -1 Then
                todoOK = False
                MsgBox("Debe seleccionar un tipo de proveedor.", MsgBoxStyle.Information, "TIPO DE PROVEEDOR")
            End If
        End If

        If todoOK Then
            If tbCodigo.Text.Trim = "" Then
                todoOK = False
                MsgBox("Debe especificar su número de código de proveedor", MsgBoxStyle.Information, "NUMERO DE CODIGO")
            End If
        End If

        If todoOK Then
            If tbOrdenDeCompra.Text.Trim = "" Then
                todoOK = False
                MsgBox("El número de orden de compra no puede ir vacio.", MsgBoxStyle.Information, "ORDEN DE COMPRA")
            End If
        End If

        If todoOK Then
            If tbReferencia1.Text.Trim = "" Then
                todoOK = False
                MsgBox("La referencia1 no puede ir vacio.", MsgBoxStyle.Information, "REFERENCIA1")
            End If
        End If

        If todoOK Then
            If cbCentrosDeDistribucion.SelectedIndex = -1 Then
                todoOK = False
                MsgBox("Debe seleccionar un centro de distribucion.", MsgBoxStyle.Information, "CENTRO DE DISTRIBUCION")
            End If
        End If

        If todoOK Then
            ' Locality and plant are required only when their combos hold items; when a combo is
            ' empty, acceptance goes on without a selection there.
            If cbLocalidades.SelectedIndex = -1 Then
                If cbLocalidades.Items.Count = 0 Then
                Else
                    todoOK = False
                    MsgBox("Debe seleccionar una localidad.", MsgBoxStyle.Information, "LOCALIDAD")
                End If
            End If
        End If

        If todoOK Then
            If cbPlantas.SelectedIndex = -1 Then
                If cbPlantas.Items.Count = 0 Then
                Else
                    todoOK = False
                    MsgBox("Debe seleccionar una planta.", MsgBoxStyle.Information, "PLANTA")
                End If
            End If
        End If

        If todoOK Then
            Dim result As Integer = 0
            Dim Fila As Integer
            Dim Columna As Integer

            pCodigoDeFin = "OK"
            Dim ClaseAddenda As New clsAddaRenmeno


            ' Copies the grid into a (column, row) matrix, the same orientation as pDetalle; a
            ' grid of 9 columns and 3 rows gives bounds (8, 2). ArmarAddenda receives this matrix,
            ' the series and folio joined by a space (A and 125 give "A 125"), and the currency
            ' and center keys read from arrTDM and arrCDDID by combo index.
            Dim parDetalle(dgvDetalles.Columns.Count - 1, dgvDetalles.Rows.Count - 1) As Object
            For Fila = 0 To dgvDetalles.Rows.Count - 1
                For Columna = 0 To dgvDetalles.Columns.Count - 1
                    parDetalle(Columna, Fila) = dgvDetalles.Item(Columna, Fila).Value
                Next
            Next

            'GENERAMOS EL ARREGLO DE LA ADDENDA
            result = mdlProcesosGenerales.ArmarAddenda(
                tbTipoDeDocumento.Text.Trim,
                Format(dtpFecha.Value, "yyyy-MM-dd"),
                tbSerie.Text + " " + tbFolio.Text,
                tbOrdenDeCompra.Text,
                tbReferencia1.Text,
                tbReferencia2.Text,
                arrTDM(cbTipoDeMoneda.SelectedIndex),
                tbTipoDeCambio.Text,
                tbCodigo.Text,
                parDetalle,
                arrCDDID(cbCentrosDeDistribucion.SelectedIndex),
                "",
                "",
                0,
                tbSubTotal.Text,
                pDetImpRet,
                pDetImpTra,
                tbTotal.Text,
                arrTDM(cbTipoDeMoneda.SelectedIndex),
                Factura,
                Moneda,
                Proveedor,
                Entrega,
                Detalle,
                Descuentos,
                Subtotal,
                Traslado,
                Retencion,
                Total
            )

            ' Generation uses the host's pSerie and pFolio rather than the edited text boxes,
            ' together with the server, database, warehouse and XML name.
            ClaseAddenda.GenerarAddaRenmeno(
                pServidor,
                pBaseDeDatos,
                pAlmacen,
                pNombreXML,
                pSerie,
                pFolio,
                Factura,
                Moneda,
                Proveedor,
                Entrega,
                Detalle,
                Descuentos,
                Subtotal,
                Traslado,
                Retencion,
                Total,
                "",
                ""
            )

            ' Stores the addenda under the host's series and folio; pFolio must convert to an
            ' Integer here. Its return value replaces ArmarAddenda's in result.
            result = GrabarAddendaRenmeno(
                pSerie,
                CInt(pFolio),
                Factura,
                Moneda,
                Proveedor,
                Entrega,
                Detalle,
                Descuentos,
                Subtotal,
                Traslado,
                Retencion,
                Total
            )
            ' Raised only after all three calls return, with CodigoDeFin already set to OK.
            RaiseEvent SalirDeAddenda()
        End If
    End Sub

    ''' <summary>
    ''' Cancel reports CANCELADO and asks the host to leave without touching the form.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        pCodigoDeFin = "CANCELADO"
        RaiseEvent SalirDeAddenda()
    End Sub

    ''' <summary>
    ''' When ClickEnRegistrar is False at disposal, the outcome is forced to CANCELADO and the total
    ''' display is zeroed.
    ''' </summary>
    Private Sub ucAddaRenmeno_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Not ClickEnRegistrar Then
            tbTotal.Text = "0.00"
            pCodigoDeFin = "CANCELADO"
        End If
    End Sub

    Private Sub ucAddaRenmeno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Escape (ASCII 27) pressed on the control itself cancels like btnCancelar and also zeroes
        ' the total display.
        Dim KeyAscii As Short = CShort(Asc(UCase(e.KeyChar)))
        If KeyAscii = 27 Then
            tbTotal.Text = "0.00"
            pCodigoDeFin = "CANCELADO"
            RaiseEvent SalirDeAddenda()
        End If
    End Sub

    Private Sub ucAddaRenmeno_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cargando = False
    End Sub

    ''' <summary>
    ''' The three readers below wrap evdeRia queries keyed by pServidor; the fill routines expect
    ''' tables named TDM, TDP and CDD in the catalog set, LXSS in the locality set and PXLYSS in the
    ''' plant set.
    ''' </summary>
    Private Function LeerInformacionAddendaRenmeno() As DataSet
        Dim DSInformacion As DataSet
        DSInformacion = oConsAddaRenmeno.DSInformacionAddendaRenmeno(pServidor)
        Return DSInformacion
    End Function

    Private Function LeerLocalidadesPorSociedadSAP(ByVal SociedadSAP As String) As DataSet
        Dim DSLocalidades As DataSet
        DSLocalidades = oConsAddaRenmeno.DSLocalidadesPorSS(pServidor, SociedadSAP)
        Return DSLocalidades
    End Function


    Private Function LeerInformacionPlantasXLocalidadYSS(ByVal Localidad As String, ByVal SociedadSAP As String) As DataSet
        Dim DSL As DataSet
        DSL = oConsAddaRenmeno.DSDireccionPlantasRenmenoPorLocalidadYSS(pServidor, Localidad, SociedadSAP)
        Return DSL
    End Function

    ''' <summary>
    ''' Writes the addenda in pieces: one header row from Factura, Moneda, Proveedor, Entrega,
    ''' Subtotal and Total, one row per detail line, one discount row when a discount type is set,
    ''' then one tax row per retention and per transfer, all keyed by pBaseDeDatos, pServidor, Folio
    ''' and Serie. Each call's DataSet overwrites the local DS, and none of them is read.
    ''' </summary>
    Private Function GrabarAddendaRenmeno(ByVal Serie As String, ByVal Folio As Integer, ByVal Factura As clsRenmeno.Renmeno.Factura, ByVal Moneda As clsRenmeno.Renmeno.Factura.Moneda, ByVal Proveedor As clsRenmeno.Renmeno.Factura.Proveedor, ByVal Entrega As clsRenmeno.Renmeno.Factura.Entrega, ByVal Detalle As clsRenmeno.Renmeno.Factura.Detalles.Detalle, ByVal Descuentos As clsRenmeno.Renmeno.Factura.Descuentos, ByVal Subtotal As clsRenmeno.Renmeno.Factura.Subtotal, ByVal Traslado As clsRenmeno.Renmeno.Factura.Traslados.Traslado, ByVal Retencion As clsRenmeno.Renmeno.Factura.Retenciones.Retencion, ByVal Total As clsRenmeno.Renmeno.Factura.Total) As Integer
        Dim result As Integer = 0

        Dim DS As DataSet
        Dim cR As Integer = 0
        DS = oAddendaRenmeno.DSRegistrarAddenda(pBaseDeDatos, pServidor, Folio, Serie, Factura.version, Factura.tipoDocumento, Factura.fecha, Factura.ordenCompra, Factura.referencia1, Factura.referencia2, Moneda.tipoMoneda, Moneda.tipoCambio, Moneda.importeConLetra, Proveedor.codigo, Entrega.plantaEntrega, Entrega.calle, Entrega.noExterior, Entrega.noInterior, Entrega.codigoPostal, Subtotal.importe, Total.importe)

        If Not IsNothing(Detalle) Then
            ' Detalle's members are parallel arrays; noLineaArticulo's upper bound drives the
            ' loop, so the other arrays must be at least as long.
            For r As Integer = 0 To UBound(Detalle.noLineaArticulo)
                DS = oAddendaRenmeno.DSRegistrarAddenda02(pBaseDeDatos, pServidor, Folio, Serie, Detalle.noLineaArticulo(r), Detalle.codigoArticulo(r), Detalle.descripcion(r), Detalle.unidad(r), Detalle.cantidad(r), Detalle.precioSinIVA(r), Detalle.precioConIVA(r), Detalle.importeSinIVA(r), Detalle.importeConIVA(r))
            Next
        End If


        If Not IsNothing(Descuentos.tipo) Then
            DS = oAddendaRenmeno.DSRegistrarAddenda03(pBaseDeDatos, pServidor, Folio, Serie, Descuentos.tipo, Descuentos.descripcion, Descuentos.importe)
        End If

        If Not IsNothing(Retencion.tipo) Then
            ' Retentions and transfers share one counter for the tax row number: with 2 retentions
            ' and 3 transfers, retentions get 0 and 1 and transfers 2, 3 and 4, with R or T
            ' marking the kind. In this loop cR equals r, since cR starts at 0.
            For r As Integer = 0 To UBound(Retencion.tipo)
                DS = oAddendaRenmeno.DSRegistrarAddenda04(pBaseDeDatos, pServidor, Folio, cR, Serie, "R", Retencion.tipo(cR), Retencion.tasa(cR), Retencion.importe(cR))
                cR = cR + 1
            Next
        End If

        If Not IsNothing(Traslado.tipo) Then
            For r As Integer = 0 To UBound(Traslado.tipo)
                DS = oAddendaRenmeno.DSRegistrarAddenda04(pBaseDeDatos, pServidor, Folio, cR, Serie, "T", Traslado.tipo(r), Traslado.tasa(r), Traslado.importe(r))
                cR = cR + 1
            Next

        End If

        Return result
    End Function

    ''' <summary>
    ''' Late-bound BackColor on sender highlights the focused text box in yellow; the LostFocus
    ''' handler below sets it back to white.
    ''' </summary>
    Private Sub CamposDeTexto_GotFocus(sender As Object, e As EventArgs) Handles tbTipoDeCambio.GotFocus, tbCodigo.GotFocus, tbReferencia1.GotFocus, tbOrdenDeCompra.GotFocus, tbFolio.GotFocus, tbSerie.GotFocus, tbReferencia2.GotFocus
        sender.backcolor = Color.Yellow
    End Sub

    Private Sub tbCodigo_LostFocus(sender As Object, e As EventArgs) Handles tbTipoDeCambio.LostFocus, tbCodigo.LostFocus, tbReferencia1.LostFocus, tbOrdenDeCompra.LostFocus, tbFolio.LostFocus, tbSerie.LostFocus, tbReferencia2.LostFocus
        sender.backcolor = Color.White
    End Sub

    ''' <summary>
    ''' Fills the combo with descriptions and arrTDM with the matching currency keys, row for row.
    ''' When the table has no rows, both the combo and the array are left as they were.
    ''' </summary>
    Private Sub LLenarComboTiposDeMoneda(ByVal DS As DataSet)
        Dim renglon As DataRow
        Dim c As Integer
        If DS.Tables("TDM").Rows.Count > 0 Then
            cbTipoDeMoneda.Items.Clear()
            ReDim arrTDM(DS.Tables("TDM").Rows.Count - 1)
            c = 0
            For Each renglon In DS.Tables("TDM").Rows
                cbTipoDeMoneda.Items.Add(renglon("Descripcion"))
                arrTDM(c) = renglon("TipoMoneda")
                c += 1
            Next
        End If
    End Sub
    Private Sub LlenarComboTiposDeProveedor(ByVal DS As DataSet)
        Dim renglon As DataRow
        Dim c As Integer
        If DS.Tables("TDP").Rows.Count > 0 Then
            cbTiposDeProveedor.Items.Clear()
            ReDim arrTDP(DS.Tables("TDP").Rows.Count - 1)
            c = 0
            For Each renglon In DS.Tables("TDP").Rows
                cbTiposDeProveedor.Items.Add(renglon("Descripcion"))
                arrTDP(c) = renglon("TipoDeProveedor")
                c += 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Each center fills both arrCDDID, whose ID is passed to ArmarAddenda, and arrCDDSS, whose SAP
    ''' company is used to query localities.
    ''' </summary>
    Private Sub LlenarComboCentrosDeDistribucion(ByVal DS As DataSet)
        Dim renglon As DataRow
        Dim c As Integer
        If DS.Tables("CDD").Rows.Count > 0 Then
            cbCentrosDeDistribucion.Items.Clear()
            ReDim arrCDDID(DS.Tables("CDD").Rows.Count - 1)
            ReDim arrCDDSS(DS.Tables("CDD").Rows.Count - 1)
            c = 0
            For Each renglon In DS.Tables("CDD").Rows
                cbCentrosDeDistribucion.Items.Add(renglon("CentroDeDistribucion"))
                arrCDDID(c) = renglon("ID")
                arrCDDSS(c) = renglon("Sociedad SAP")
                c += 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Escape on the accept button only raises SalirDeAddenda, leaving CodigoDeFin unchanged
    ''' (CANCELADO unless an accept has already run).
    ''' </summary>
    Private Sub btnAceptar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btnAceptar.KeyPress
        Dim KeyAscii As Short = CShort(Asc(UCase(e.KeyChar)))
        If KeyAscii = 27 Then
            RaiseEvent SalirDeAddenda()
        End If
    End Sub

    ''' <summary>
    ''' Must run after the host sets the properties. Catalogs load first because the fill routines
    ''' and combo handlers read DS; LimpiarCampos then clears every field, so series, folio,
    ''' document type, grid and totals are set after it or they would be wiped.
    ''' </summary>
    Public Sub InicializarControl()

        DS = LeerInformacionAddendaRenmeno()

        dtpFecha.Value = Now

        LLenarComboTiposDeMoneda(DS)
        LlenarComboTiposDeProveedor(DS)
        LlenarComboCentrosDeDistribucion(DS)

        LimpiarCampos()

        tbSerie.Text = pSerie.Trim
        tbFolio.Text = pFolio.Trim
        tbTipoDeDocumento.Text = pTipoDeDocumento.Trim

        LlenarGridDetalle()

        ' Example: a pSubTotal of 1234.5 shows as $1,234.50.
        tbSubTotal.Text = Format(pSubTotal, "$###,###,###,##0.00")
        tbTotal.Text = Format(pTotal, "$###,###,###,##0.00")
    End Sub


    Private Sub LimpiarCampos()
        tbTipoDeDocumento.Text = ""
        tbSerie.Text = ""
        tbFolio.Text = ""
        dtpFecha.Value = Now
        cbTipoDeMoneda.SelectedIndex = -1
        tbTipoDeCambio.Text = ""
        cbTiposDeProveedor.SelectedIndex = -1
        tbCodigo.Text = ""
        tbOrdenDeCompra.Text = ""
        tbReferencia1.Text = ""
        tbReferencia2.Text = ""
        lblAccionOrdenDeCompra.Text = ""
        lblAccionReferencia.Text = ""
        cbCentrosDeDistribucion.SelectedIndex = -1
        cbPlantas.SelectedIndex = -1
        tbDireccion.Text = ""
        tbEnlaceCXP.Text = ""
        tbCorreo.Text = ""
        tbEnlaceCXP2.Text = ""
        tbCorreo2.Text = ""
        dgvDetalles.Rows.Clear()
        tbSubTotal.Text = "0.00"
        tbTotal.Text = "0.00"
        tbRetenciones.Text = "0.00"
        tbTransferencias.Text = "0.00"

    End Sub

    Private Sub LlenarGridDetalle()
        ' An upper bound of gc_PrecioXUnidadSI - 1 gives 10 blank strings, enough for the nine
        ' grid columns filled below; each row is added blank and then filled cell by cell.
        Dim parRenglon(gc_PrecioXUnidadSI - 1) As String
        Dim ImpRet As Decimal = 0
        Dim ImpTra As Decimal = 0
        dgvDetalles.Rows.Clear()

        ' Rows come from pDetalle's second dimension and columns from its first; source columns
        ' not named in the Select are skipped.
        For Renglon As Integer = 0 To UBound(pDetalle, 2)
            dgvDetalles.Rows.Add(parRenglon)
            For Columna As Integer = 0 To UBound(pDetalle, 1)
                ' Maps source columns to grid columns: 0→0, 1→1, 3→2, 5→3, 4→4, 10→5, 7→6, 11→7,
                ' 12→8.
                Select Case Columna
                    Case gc_Secuencia : dgvDetalles.Item(0, Renglon).Value = pDetalle(gc_Secuencia, Renglon) 'numero
                    Case gc_Producto : dgvDetalles.Item(1, Renglon).Value = pDetalle(gc_Producto, Renglon) 'codigo
                    Case gc_Descripcion : dgvDetalles.Item(2, Renglon).Value = pDetalle(gc_Descripcion, Renglon) 'descripcion
                    Case gc_Unidad : dgvDetalles.Item(3, Renglon).Value = pDetalle(gc_Unidad, Renglon) 'unidad
                    Case gc_Cantidad : dgvDetalles.Item(4, Renglon).Value = pDetalle(gc_Cantidad, Renglon) 'cantidad
                    Case gc_PrecioXUnidadSI : dgvDetalles.Item(5, Renglon).Value = pDetalle(gc_PrecioXUnidadSI, Renglon) 'precio sin iva
                    Case gc_PrecioXUnidad : dgvDetalles.Item(6, Renglon).Value = pDetalle(gc_PrecioXUnidad, Renglon) ' precio con iva
                    Case gc_TotalSI : dgvDetalles.Item(7, Renglon).Value = pDetalle(gc_TotalSI, Renglon) 'importe sin iva
                    Case gc_Total : dgvDetalles.Item(8, Renglon).Value = pDetalle(gc_Total, Renglon) 'importe con iva
                    ' The withheld and transferred tax columns are summed over all rows instead of
                    ' shown per line; two rows holding 10.50 and 4.50 withheld put $15.00 in
                    ' tbRetenciones.
                    Case gc_ImpRet : ImpRet = ImpRet + pDetalle(gc_ImpRet, Renglon)
                    Case gc_ImpTra : ImpTra = ImpTra + pDetalle(gc_ImpTra, Renglon)
                End Select
            Next
        Next

        tbRetenciones.Text = Format(ImpRet, "$###,###,###,##0.00")
        tbTransferencias.Text = Format(ImpTra, "$###,###,###,##0.00")
    End Sub

    ''' <summary>
    ''' Finds the TDM row for the selected currency key and shows its exchange rate formatted like
    ''' the totals; the user may still edit it.
    ''' </summary>
    Private Sub cbTipoDeMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoDeMoneda.SelectedIndexChanged
        Dim fila As DataRow
        For Each fila In DS.Tables("TDM").Rows
            If fila("TipoMoneda") = arrTDM(cbTipoDeMoneda.SelectedIndex) Then
                tbTipoDeCambio.Text = Format(fila("TipoDeCambio"), "$###,###,###,##0.00")
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the provider type's action texts in the labels and pre-fills the order and reference 1
    ''' boxes with its default texts, which the user can overwrite before accepting.
    ''' </summary>
    Private Sub cbTiposDeProveedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTiposDeProveedor.SelectedIndexChanged
        Dim fila As DataRow
        For Each fila In DS.Tables("TDP").Rows
            If fila("TipoDeProveedor") = arrTDP(cbTiposDeProveedor.SelectedIndex) Then
                lblAccionOrdenDeCompra.Text = fila("AccionOrdenDeCompra").ToString.Trim
                tbOrdenDeCompra.Text = fila("TextoOrdenDeCompra").ToString.Trim
                lblAccionReferencia.Text = fila("AccionReferencia1").ToString.Trim
                tbReferencia1.Text = fila("TextoReferencia1").ToString.Trim
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Changing the center sets the SAP company and reloads its localities; cbPlantas is not
    ''' cleared here, and when the query returns no rows cbLocalidades keeps its earlier items.
    ''' </summary>
    Private Sub cbCentrosDeDistribucion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCentrosDeDistribucion.SelectedIndexChanged
        tbSociedadSAP.Text = arrCDDSS(cbCentrosDeDistribucion.SelectedIndex)

        DSL = LeerLocalidadesPorSociedadSAP(tbSociedadSAP.Text)

        Dim c As Integer
        Dim fila As DataRow
        If DSL.Tables("LXSS").Rows.Count > 0 Then
            ReDim arrLOC(DSL.Tables("LXSS").Rows.Count - 1)
            cbLocalidades.Items.Clear()
            c = 0
            For Each fila In DSL.Tables("LXSS").Rows
                cbLocalidades.Items.Add(fila("Localidad"))
                arrLOC(c) = fila("Localidad")
                c += 1
            Next
        End If
    End Sub
    Private Sub cbLocalidades_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLocalidades.SelectedIndexChanged
        ' cbLocalidades.Text is the locality name itself, since the items added are the Localidad
        ' values; together with the SAP company it selects the plants.
        DSPlantas = LeerInformacionPlantasXLocalidadYSS(cbLocalidades.Text, tbSociedadSAP.Text)

        Dim c As Integer
        Dim fila As DataRow
        If DSPlantas.Tables("PXLYSS").Rows.Count > 0 Then
            ReDim arrPLA(DSPlantas.Tables("PXLYSS").Rows.Count - 1)
            cbPlantas.Items.Clear()
            c = 0
            For Each fila In DSPlantas.Tables("PXLYSS").Rows
                cbPlantas.Items.Add(fila("Nombre planta"))
                ' arrPLA keeps each plant's Secuencia, which cbPlantas_SelectedIndexChanged
                ' matches to find that plant's row.
                arrPLA(c) = fila("Secuencia")
                c += 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Shows the chosen plant's address and payable contacts; these fields are not among the values
    ''' btnAceptar_Click passes on.
    ''' </summary>
    Private Sub cbPlantas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbPlantas.SelectedIndexChanged
        Dim fila As DataRow
        For Each fila In DSPlantas.Tables("PXLYSS").Rows
            If fila("Secuencia") = arrPLA(cbPlantas.SelectedIndex) Then
                tbDireccion.Text = fila("Direccion").ToString.Trim
                tbEnlaceCXP.Text = fila("EnlaceCXP").ToString.Trim
                tbCorreo.Text = fila("Correo").ToString.Trim
                tbEnlaceCXP2.Text = fila("EnlaceCXP2").ToString.Trim
                tbCorreo2.Text = fila("Correo2").ToString.Trim
                Exit For
            End If
        Next
    End Sub
    Private Sub tbTipoDeCambio_TextChanged(sender As Object, e As EventArgs) Handles tbTipoDeCambio.TextChanged
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub
End Class
