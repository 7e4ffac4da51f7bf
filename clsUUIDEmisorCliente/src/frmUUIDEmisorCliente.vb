''' <summary>
''' Lets a user pick, page by page, the documents listed for one receptor and hands the picked rows'
''' keys and UUIDs back to the caller. The caller sets BaseDeDatos, Servidor, Receptor and
''' VentaOAbono before the form loads, because Load fetches page 1 through oFacturacion with those
''' values at once. Clicking the selection column turns a row green or red and adds or removes its
''' keys in six parallel working arrays that share one index per selected row. btnAceptar copies
''' those arrays into the output fields read through the Arr properties and hides the form, so its
''' state stays readable.
''' </summary>
Public Class frmUUIDEmisorCliente

    ''' <summary>
    ''' Data-access object whose paged queries LlenarGrid calls; one instance serves every page
    ''' request of this form.
    ''' </summary>
    Private oFacturacion As New evdeRia.clsFacturacion

    ''' <summary>
    ''' Column positions in dgvUUIDRelacionados, used to read and write cells by index; they must
    ''' match the grid's column order.
    ''' </summary>
    Private Const dgv_Almacen As Integer = 0
    Private Const dgv_Caja As Integer = 1
    Private Const dgv_Operacion As Integer = 2
    Private Const dgv_Credito As Integer = 3
    Private Const dgv_NumeroDeAbono As Integer = 4
    Private Const dgv_FechaYHora As Integer = 5
    Private Const dgv_Serie As Integer = 6
    Private Const dgv_Folio As Integer = 7
    Private Const dgv_UUID As Integer = 8
    Private Const dgv_Importe As Integer = 9
    Private Const dgv_Seleccionar As Integer = 10
    Private Const dgv_Columnas As Integer = 11

    ''' <summary>
    ''' Rows requested per page; passed to both queries together with the page number.
    ''' </summary>
    Private PageSize As Integer = 20
    ''' <summary>
    ''' Grid row of the last cell click, handed to the add and remove helpers.
    ''' </summary>
    Private cNumeroDeRegistro As Integer = 0

    ''' <summary>
    ''' Working selection: the same index in all six arrays holds one selected row. Load leaves a
    ''' single slot with zeros and an empty UUID, which AgregaUUIDAlArray treats as holding no
    ''' selection yet.
    ''' </summary>
    Private wArrAlm() As Integer = Nothing
    Private wArrCja() As Integer = Nothing
    Private wArrOpe() As Object = Nothing
    Private wArrCre() As Integer = Nothing
    Private wArrNDA() As Integer = Nothing
    Private wArrUUID() As String = Nothing

    ''' <summary>
    ''' Inputs set by the caller through the write-only properties; LlenarGrid reads them on every
    ''' page load.
    ''' </summary>
    Private pBaseDeDatos As String = ""
    Private pServidor As String = ""
    Private pReceptor As Integer = 0
    Private pVentaOAbono As String = ""

    ''' <summary>
    ''' Results exposed by the read-only properties; they stay Nothing until btnAceptar copies the
    ''' working arrays here.
    ''' </summary>
    Private pArrAlm() As Integer = Nothing
    Private pArrCja() As Integer = Nothing
    Private pArrOpe() As Object = Nothing
    Private pArrCre() As Integer = Nothing
    Private pArrNDA() As Integer = Nothing
    Private pArrUUID() As String = Nothing

    WriteOnly Property BaseDeDatos() As String
        Set(BD As String)
            pBaseDeDatos = BD
        End Set
    End Property

    WriteOnly Property Servidor() As String
        Set(S As String)
            pServidor = S
        End Set
    End Property

    WriteOnly Property Receptor() As Integer
        Set(R As Integer)
            pReceptor = R
        End Set
    End Property

    ''' <summary>
    ''' 'V' selects DSFacturasPorEmisorYReceptor and the Almacen, Caja and Operacion columns; 'A'
    ''' selects DSFacturasPorEmisorYReceptorPPD and the Credito and NumeroDeAbono columns. It must
    ''' hold one of the two before the form loads.
    ''' </summary>
    WriteOnly Property VentaOAbono() As String
        Set(VA As String)
            pVentaOAbono = VA
        End Set
    End Property

    'PROPIEDADES DE SALIDA'

    ReadOnly Property ArrAlmacen As Object
        Get
            ' The array itself is returned, typed as Object; arrays are reference types, so the
            ' caller gets the same array, not a copy.
            Return (pArrAlm)
        End Get
    End Property

    ReadOnly Property ArrCaja As Object
        Get
            Return (pArrCja)
        End Get
    End Property

    ReadOnly Property ArrOperacion As Object
        Get
            Return (pArrOpe)
        End Get
    End Property

    ReadOnly Property ArrCre As Object
        Get
            Return (pArrCre)
        End Get
    End Property

    ReadOnly Property ArrNDA As Object
        Get
            Return (pArrNDA)
        End Get
    End Property

    ReadOnly Property ArrUUID As Object
        Get
            Return (pArrUUID)
        End Get
    End Property

    ''' <summary>
    ''' Selections made on other pages stay in the working arrays when the grid is reloaded.
    ''' </summary>
    Private Sub btnInicio_Click(sender As Object, e As EventArgs) Handles btnInicio.Click
        Dim PaginaEnPantalla As Integer = 1
        lblPagina.Text = PaginaEnPantalla
        LlenarGrid(PaginaEnPantalla)
    End Sub

    Private Sub btnAtras_Click(sender As Object, e As EventArgs) Handles btnAtras.Click
        Dim PaginaEnPantalla As Integer = 0
        ' Non-numeric page text counts as page 0. Example: from page 1 the result is 0, which the
        ' clamp lifts back to 1.
        If IsNumeric(lblPagina.Text) Then PaginaEnPantalla = lblPagina.Text
        PaginaEnPantalla = PaginaEnPantalla - 1
        If PaginaEnPantalla < 1 Then PaginaEnPantalla = 1
        lblPagina.Text = PaginaEnPantalla
        LlenarGrid(PaginaEnPantalla)
    End Sub

    Private Sub btnAdelante_Click(sender As Object, e As EventArgs) Handles btnAdelante.Click
        Dim PaginaEnPantalla As Integer = 0
        Dim NumeroDePaginas As Integer = 0
        If IsNumeric(lblPagina.Text) Then PaginaEnPantalla = lblPagina.Text
        If IsNumeric(lblPaginas.Text) Then NumeroDePaginas = lblPaginas.Text
        PaginaEnPantalla = PaginaEnPantalla + 1
        ' Capped at the count in lblPaginas: on page 3 of 3, page 4 becomes 3. A non-numeric
        ' lblPaginas gives a cap of 0.
        If PaginaEnPantalla > NumeroDePaginas Then PaginaEnPantalla = NumeroDePaginas
        LlenarGrid(PaginaEnPantalla)
        lblPagina.Text = PaginaEnPantalla
    End Sub

    Private Sub btnFinal_Click(sender As Object, e As EventArgs) Handles btnFinal.Click
        Dim PaginaEnPantalla As Integer = 0
        ' Takes the count in lblPaginas with no lower bound; a non-numeric label gives page 0.
        If IsNumeric(lblPaginas.Text) Then PaginaEnPantalla = lblPaginas.Text
        lblPagina.Text = PaginaEnPantalla
        LlenarGrid(PaginaEnPantalla)
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' 'A' replaces the 'S' written at load, so txtSalir records that the selection was
        ' accepted.
        txtSalir.Text = "A"
        ' These assign array references, so the output properties expose the very arrays the
        ' working fields hold at this moment.
        pArrAlm = wArrAlm
        pArrCja = wArrCja
        pArrOpe = wArrOpe
        pArrCre = wArrCre
        pArrNDA = wArrNDA
        pArrUUID = wArrUUID
        ' Hide, not Close, keeps the instance alive so the caller can still read txtSalir and the
        ' Arr properties.
        Me.Hide()
    End Sub

    Private Sub dgvUUIDRelacionados_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvUUIDRelacionados.CellClick

        ' A click on the row header has column -1, and on a column header row -1; both are ignored.
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub

        cNumeroDeRegistro = e.RowIndex

        ' Only the column named dgvSeleccionar toggles selection; clicks elsewhere just record the
        ' row.
        If dgvUUIDRelacionados.Columns(e.ColumnIndex).Name = "dgvSeleccionar" Then
            ' The cell colour is the only on-screen record of a row's state. Rows rebuilt by
            ' LlenarGrid start uncoloured, so the first click on any row, even one already in the
            ' arrays, takes the add branch.
            If dgvUUIDRelacionados(e.ColumnIndex, cNumeroDeRegistro).Style.BackColor = Color.Green Then
                For lcColumna = 0 To dgvUUIDRelacionados.Rows(cNumeroDeRegistro).Cells.Count - 1
                    ' Every cell in the row is recoloured, not just the clicked one.
                    dgvUUIDRelacionados(lcColumna, cNumeroDeRegistro).Style.BackColor = Color.Red
                    dgvUUIDRelacionados(lcColumna, cNumeroDeRegistro).Style.ForeColor = Color.Yellow
                Next
                EliminaUUIDDelArray(cNumeroDeRegistro)
            Else
                For lcColumna = 0 To dgvUUIDRelacionados.Rows(cNumeroDeRegistro).Cells.Count - 1
                    dgvUUIDRelacionados(lcColumna, cNumeroDeRegistro).Style.BackColor = Color.Green
                    dgvUUIDRelacionados(lcColumna, cNumeroDeRegistro).Style.ForeColor = Color.Yellow
                Next
                ' Adding a UUID already present overwrites its slot instead of appending, so
                ' selecting a row again after a page change does not duplicate it.
                AgregaUUIDAlArray(cNumeroDeRegistro)
            End If
        End If
    End Sub

    Private Sub frmUUIDEmisorCliente_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Resets the working selection to the one-slot empty placeholder described at the field
        ' declarations.
        ReDim wArrAlm(0)
        ReDim wArrCja(0)
        ReDim wArrOpe(0)
        ReDim wArrCre(0)
        ReDim wArrNDA(0)
        ReDim wArrUUID(0)

        wArrAlm(0) = 0
        wArrCja(0) = 0
        wArrOpe(0) = 0
        wArrCre(0) = 0
        wArrNDA(0) = 0
        wArrUUID(0) = ""

        ' 'S' stays in txtSalir unless btnAceptar replaces it.
        txtSalir.Text = "S"

        lblPagina.Text = 1
        ' Fetches page 1 here, so the input properties must already be set.
        LlenarGrid(1)

        ' The accept button is made visible and enabled only when the first page returned rows.
        If dgvUUIDRelacionados.Rows.Count > 0 Then
            btnAceptar.Visible = True
            btnAceptar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the clicked row's keys and UUID in the working arrays, reusing the slot of an equal
    ''' UUID when one exists.
    ''' </summary>
    Private Sub AgregaUUIDAlArray(NumeroDeRegistro As Integer)

        Dim IndiceDelArray As Integer = 0

        ' Array.IndexOf compares with Equals, so the trimmed UUID text from the grid matches an
        ' earlier entry only when the strings are identical.
        IndiceDelArray = Array.IndexOf(wArrUUID, dgvUUIDRelacionados.Item(dgv_UUID, NumeroDeRegistro).Value)

        If IndiceDelArray < 0 Then
            ' A single slot is either a real selection or the placeholder. Example: the arrays
            ' hold UUID 'a' and 'b' is clicked, so all six grow to two slots and 'b' lands at
            ' index 1; an empty UUID slot is reused at index 0 instead.
            If UBound(wArrUUID) = 0 Then
                If wArrUUID(0) > "" Then
                    ReDim Preserve wArrAlm(UBound(wArrAlm) + 1)
                    ReDim Preserve wArrCja(UBound(wArrCja) + 1)
                    ReDim Preserve wArrOpe(UBound(wArrOpe) + 1)
                    ReDim Preserve wArrCre(UBound(wArrCre) + 1)
                    ReDim Preserve wArrNDA(UBound(wArrNDA) + 1)
                    ReDim Preserve wArrUUID(UBound(wArrUUID) + 1)
                Else
                    ' ReDim without Preserve clears the placeholder slot to defaults before it is
                    ' filled below.
                    ReDim wArrAlm(0)
                    ReDim wArrCja(0)
                    ReDim wArrOpe(0)
                    ReDim wArrCre(0)
                    ReDim wArrNDA(0)
                    ReDim wArrUUID(0)
                End If
            Else
                ReDim Preserve wArrAlm(UBound(wArrAlm) + 1)
                ReDim Preserve wArrCja(UBound(wArrCja) + 1)
                ReDim Preserve wArrOpe(UBound(wArrOpe) + 1)
                ReDim Preserve wArrCre(UBound(wArrCre) + 1)
                ReDim Preserve wArrNDA(UBound(wArrNDA) + 1)
                ReDim Preserve wArrUUID(UBound(wArrUUID) + 1)
            End If

            ' The new entry goes in the last slot, which is index 0 only in the placeholder case.
            IndiceDelArray = UBound(wArrUUID)
        End If

        ' Cells left as empty text by LlenarGrid become 0, so in 'V' mode Credito and
        ' NumeroDeAbono are stored as 0, and in 'A' mode Almacen and Caja are.
        wArrAlm(IndiceDelArray) = IIf(dgvUUIDRelacionados.Item(dgv_Almacen, NumeroDeRegistro).Value = "", 0, dgvUUIDRelacionados.Item(dgv_Almacen, NumeroDeRegistro).Value)
        wArrCja(IndiceDelArray) = IIf(dgvUUIDRelacionados.Item(dgv_Caja, NumeroDeRegistro).Value = "", 0, dgvUUIDRelacionados.Item(dgv_Caja, NumeroDeRegistro).Value)
        ' Operacion gets no empty-text conversion and keeps the cell value, which is empty text in
        ' 'A' mode.
        wArrOpe(IndiceDelArray) = dgvUUIDRelacionados.Item(dgv_Operacion, NumeroDeRegistro).Value
        wArrCre(IndiceDelArray) = IIf(dgvUUIDRelacionados.Item(dgv_Credito, NumeroDeRegistro).Value = "", 0, dgvUUIDRelacionados.Item(dgv_Credito, NumeroDeRegistro).Value)
        wArrNDA(IndiceDelArray) = IIf(dgvUUIDRelacionados.Item(dgv_NumeroDeAbono, NumeroDeRegistro).Value = "", 0, dgvUUIDRelacionados.Item(dgv_NumeroDeAbono, NumeroDeRegistro).Value)

        wArrUUID(IndiceDelArray) = dgvUUIDRelacionados.Item(dgv_UUID, NumeroDeRegistro).Value

    End Sub

    ''' <summary>
    ''' Rebuilds the working arrays without the clicked row's UUID by copying every other slot into
    ''' new arrays one slot shorter.
    ''' </summary>
    Private Sub EliminaUUIDDelArray(NumeroDeRegistro As Integer)

        Dim IndiceDelArray As Integer = 0
        Dim IndiceDelArrayTmp As Integer = 0

        Dim pArrAlmacen() As Integer = Nothing
        Dim pArrCaja() As Integer = Nothing
        Dim pArrOpe() As Object = Nothing
        Dim pArrCre() As Integer = Nothing
        Dim pArrNDA() As Integer = Nothing
        Dim pArrUUID() As String = Nothing

        ReDim pArrAlmacen(0)
        ReDim pArrCaja(0)
        ReDim pArrOpe(0)
        ReDim pArrCre(0)
        ReDim pArrNDA(0)
        ReDim pArrUUID(0)

        pArrAlmacen(0) = 0
        pArrCaja(0) = 0
        pArrOpe(0) = 0
        pArrCre(0) = 0
        pArrNDA(0) = 0
        pArrUUID(0) = ""

        ' If the UUID is absent, IndexOf gives -1, nothing is copied, and the working arrays come
        ' back as the one-slot placeholder.
        IndiceDelArray = Array.IndexOf(wArrUUID, dgvUUIDRelacionados.Item(dgv_UUID, NumeroDeRegistro).Value)

        ' The temporary arrays shrink only when the UUID is found and more than one slot exists;
        ' removing the only selection leaves the one-slot placeholder.
        If IndiceDelArray >= 0 AndAlso UBound(wArrUUID) > 0 Then
            ReDim pArrAlmacen(UBound(wArrUUID) - 1)
            ReDim pArrCaja(UBound(wArrUUID) - 1)
            ReDim pArrOpe(UBound(wArrUUID) - 1)
            ReDim pArrCre(UBound(wArrUUID) - 1)
            ReDim pArrNDA(UBound(wArrUUID) - 1)
            ReDim pArrUUID(UBound(wArrUUID) - 1)
        End If

        ' Only the columns that carry data in the current mode are copied. Example: with UUIDs a,
        ' b, c and b removed, the new arrays have a at 0 and c at 1, and the unused columns keep
        ' their defaults.
        If pVentaOAbono = "V" Then
            If IndiceDelArray >= 0 Then
                For lcIndice = 0 To UBound(wArrUUID)
                    If lcIndice <> IndiceDelArray Then
                        pArrAlmacen(IndiceDelArrayTmp) = wArrAlm(lcIndice)
                        pArrCaja(IndiceDelArrayTmp) = wArrCja(lcIndice)
                        pArrOpe(IndiceDelArrayTmp) = wArrOpe(lcIndice)
                        pArrUUID(IndiceDelArrayTmp) = wArrUUID(lcIndice)
                        IndiceDelArrayTmp = IndiceDelArrayTmp + 1
                    End If
                Next
            End If
        ElseIf pVentaOAbono = "A" Then
            If IndiceDelArray >= 0 Then
                For lcIndice = 0 To UBound(wArrUUID)
                    If lcIndice <> IndiceDelArray Then
                        pArrCre(IndiceDelArrayTmp) = wArrCre(lcIndice)
                        pArrNDA(IndiceDelArrayTmp) = wArrNDA(lcIndice)
                        pArrUUID(IndiceDelArrayTmp) = wArrUUID(lcIndice)
                        IndiceDelArrayTmp = IndiceDelArrayTmp + 1
                    End If
                Next
            End If
        End If

        ReDim wArrAlm(0)
        ReDim wArrCja(0)
        ReDim wArrOpe(0)
        ReDim wArrCre(0)
        ReDim wArrNDA(0)
        ReDim wArrUUID(0)

        ' The working fields now reference the rebuilt arrays; the output arrays are untouched
        ' until btnAceptar.
        wArrAlm = pArrAlmacen
        wArrCja = pArrCaja
        wArrOpe = pArrOpe
        wArrCre = pArrCre
        wArrNDA = pArrNDA
        wArrUUID = pArrUUID

    End Sub

    ''' <summary>
    ''' Clears the grid and fills it with one page from the query chosen by pVentaOAbono; the value
    ''' the query leaves in NumeroDeRegistros becomes the page count in lblPaginas.
    ''' </summary>
    Private Sub LlenarGrid(PageNumber As Integer)

        Dim ds As DataSet = Nothing
        Dim NumeroDeRegistros As Integer = 0
        Dim cEstatus As Integer = 0
        Dim cEmisor As Integer = 0
        Dim wArrParamBusqueda() As String = Nothing
        Dim wArrCmps As Integer = 0

        dgvUUIDRelacionados.Rows.Clear()
        If pVentaOAbono = "V" Then
            ds = oFacturacion.DSFacturasPorEmisorYReceptor(pBaseDeDatos, pServidor, PageSize, PageNumber, NumeroDeRegistros, pReceptor)
        ElseIf pVentaOAbono = "A" Then
            ds = oFacturacion.DSFacturasPorEmisorYReceptorPPD(pBaseDeDatos, pServidor, PageSize, PageNumber, NumeroDeRegistros, pReceptor)
        End If

        If ds.Tables("UUIDs").Rows.Count > 0 Then

            For lcRenglon = 0 To ds.Tables("UUIDs").Rows.Count - 1
                dgvUUIDRelacionados.Rows.Add()
                ' Every key cell starts as empty text, so the columns the current mode leaves
                ' unused hold the value AgregaUUIDAlArray turns into 0.
                dgvUUIDRelacionados.Item(dgv_Almacen, dgvUUIDRelacionados.Rows.Count - 1).Value = ""
                dgvUUIDRelacionados.Item(dgv_Caja, dgvUUIDRelacionados.Rows.Count - 1).Value = ""
                dgvUUIDRelacionados.Item(dgv_Operacion, dgvUUIDRelacionados.Rows.Count - 1).Value = ""
                dgvUUIDRelacionados.Item(dgv_Credito, dgvUUIDRelacionados.Rows.Count - 1).Value = ""
                dgvUUIDRelacionados.Item(dgv_NumeroDeAbono, dgvUUIDRelacionados.Rows.Count - 1).Value = ""

                If pVentaOAbono = "V" Then
                    dgvUUIDRelacionados.Item(dgv_Almacen, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("Almacen")
                    dgvUUIDRelacionados.Item(dgv_Caja, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("Caja")
                    dgvUUIDRelacionados.Item(dgv_Operacion, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("Operacion")
                ElseIf pVentaOAbono = "A" Then
                    dgvUUIDRelacionados.Item(dgv_Credito, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("Credito")
                    dgvUUIDRelacionados.Item(dgv_NumeroDeAbono, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("NumeroDeAbono")
                End If

                ' The T between date and time in the stored text becomes a space for display.
                dgvUUIDRelacionados.Item(dgv_FechaYHora, dgvUUIDRelacionados.Rows.Count - 1).Value = Replace(ds.Tables("UUIDs").Rows(lcRenglon).Item("Fecha"), "T", " ")
                dgvUUIDRelacionados.Item(dgv_Serie, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("Serie").ToString().Trim()
                dgvUUIDRelacionados.Item(dgv_Folio, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("Folio")
                dgvUUIDRelacionados.Item(dgv_UUID, dgvUUIDRelacionados.Rows.Count - 1).Value = ds.Tables("UUIDs").Rows(lcRenglon).Item("Complemento_UUID").ToString().Trim()
                ' Thousands separators and two decimals; for example 1234.5 shows as 1,234.50.
                dgvUUIDRelacionados.Item(dgv_Importe, dgvUUIDRelacionados.Rows.Count - 1).Value = Format(ds.Tables("UUIDs").Rows(lcRenglon).Item("Total"), "###,###,###,##0.00")
                dgvUUIDRelacionados.Item(dgv_Seleccionar, dgvUUIDRelacionados.Rows.Count - 1).Value = ""

            Next

            ' Columns are sized to this page's contents after all its rows are added.
            For i = 0 To dgvUUIDRelacionados.ColumnCount - 1
                dgvUUIDRelacionados.AutoResizeColumn(i)
            Next

            ' Written only when the page has rows, so an empty result keeps the previous count for
            ' btnAdelante and btnFinal.
            lblPaginas.Text = NumeroDeRegistros
        End If

        dgvUUIDRelacionados.Visible = True
        dgvUUIDRelacionados.Enabled = True

    End Sub

End Class
