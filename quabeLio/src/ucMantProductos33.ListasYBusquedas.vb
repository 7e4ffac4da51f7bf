' Handles the serial-number grid, the price-list grid, the suggested-price labels and the product
' lookups for the product maintenance control. Serial numbers move between dgvSeriesRegistradas
' and the ArrNumDeSerie array in both directions. Price-list rows come from SQL data readers into
' dgvLdP, and those readers are closed once their rows are read. The suggested-price labels follow
' chkManejarPrecioSugerido and the two pricing radio buttons, and are set to zero when suggested
' pricing is off. The lookup helpers return an empty string when nothing is found.
Imports aviMantPorcGenerales
Imports clsBuscarCodProdSAT
Imports clsBuscarP

Imports clsProcGenerales

Imports clsCapturarPrecios


Partial Public Class ucMantProductos33
    Inherits System.Windows.Forms.UserControl

    'Incrustado inicio 03/Oct/2023
    'Incrustado fin 03/Oct/2023

    'Incrustado inicio 03/Oct/2023
#Region "Varios"
    ''' <summary>
    ''' Copies every grid row into ArrNumDeSerie indexed as (column, row), so the array must hold at
    ''' least 6 by RowCount entries. A non-numeric first column is stored as 0, for example "abc" in
    ''' row 2 becomes ArrNumDeSerie(0, 2) = 0.
    ''' </summary>
    Private Sub MueveInformacionGridATabla()
        Dim I As Integer = Nothing
        Dim J As Integer = Nothing

        For I = 0 To dgvSeriesRegistradas.RowCount - 1 Step 1
            For J = 0 To 5 Step 1
                ArrNumDeSerie(J, I) = IIf(J = 0, IIf(IsNumeric(dgvSeriesRegistradas.Item(J, I).Value), dgvSeriesRegistradas.Item(J, I).Value, 0), dgvSeriesRegistradas.Item(J, I).Value)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Appends one grid row per array row, using the count typed in txtCantidadDeNumeros, so that
    ''' text must convert to an integer. The first cell is rebuilt as the 1-based position (I = 0
    ''' shows "1") instead of the stored column 0. Rows whose column 1 is not numeric are added
    ''' blank, which keeps grid positions aligned with array indices.
    ''' </summary>
    Private Sub MueveInformacionTablaAGrid()
        Dim I As Integer = Nothing

        With Me
            For I = 0 To .txtCantidadDeNumeros.Text - 1 Step 1
                If IsNumeric(ArrNumDeSerie(1, I)) = True Then
                    Dim strFila() As String = New String() {I + 1, ArrNumDeSerie(1, I), ArrNumDeSerie(2, I),
                                                            ArrNumDeSerie(3, I), ArrNumDeSerie(4, I),
                                                            ArrNumDeSerie(5, I)}
                    .dgvSeriesRegistradas.Rows.Add(strFila)
                Else
                    Dim strFila() As String = New String() {}
                    .dgvSeriesRegistradas.Rows.Add(strFila)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shows the quantity with three decimals on all five labels only when suggested pricing is on
    ''' and one of the two radio buttons is checked, so "2.5" shows as "2.500". When suggested
    ''' pricing is off, the labels show "0.00". Non-numeric text, or neither radio checked, leaves
    ''' the labels unchanged.
    ''' </summary>
    Private Sub MoverCantidadParaPrecioSugerido(Cantidad As TextBox)
        If IsNumeric(Cantidad.Text) = True Then
            If chkManejarPrecioSugerido.Checked = False Then
                Me.lblCGramos.Text = Format(0, "###0.00#")
                Me.lblCMenudeo.Text = Format(0, "###0.00#")
                Me.lblCMMayoreo.Text = Format(0, "###0.00#")
                Me.lblCMayoreo.Text = Format(0, "###0.00#")
                Me.lblCSMayoreo.Text = Format(0, "###0.00#")
            Else
                If rbtnPorcentajeDeIncremento.Checked = True Or rbtnPrecioAsignado.Checked = True Then
                    Me.lblCGramos.Text = Format(CDec(Cantidad.Text), "###0.000")
                    Me.lblCMenudeo.Text = Format(CDec(Cantidad.Text), "###0.000")
                    Me.lblCMMayoreo.Text = Format(CDec(Cantidad.Text), "###0.000")
                    Me.lblCMayoreo.Text = Format(CDec(Cantidad.Text), "###0.000")
                    Me.lblCSMayoreo.Text = Format(CDec(Cantidad.Text), "###0.000")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The parameters have no type, so .text is resolved late at run time and any object with a
    ''' text member is accepted. Each one goes through ValidaQueElTextoNoQuedeVacio before its text
    ''' is converted with CDec.
    ''' </summary>
    Private Sub MoverPrecioEnMNAPrecioSugerido(PMNGramos, _
                                               PMNMenudeo, _
                                               PMNMMayoreo, _
                                               PMNMayoreo, _
                                               PMNSMayoreo)


        '19deOct_2009:___________________________________________________Inicio
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(PMNGramos)
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(PMNMenudeo)
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(PMNMMayoreo)
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(PMNMayoreo)
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(PMNSMayoreo)
        '19deOct_2009:___________________________________________________Inicio

        '04Nov14:___________________________________________________Inicio
        If chkManejarPrecioSugerido.Checked = True Then
            If rbtnPorcentajeDeIncremento.Checked = True Or rbtnPrecioAsignado.Checked = True Then
                ' Formats with thousands separators and two decimals, so 1234.5 shows as
                ' "1,234.50".
                lblPMNGramos.Text = Format(CDec(PMNGramos.text), "###,###,##0.00")
                lblPMNMenudeo.Text = Format(CDec(PMNMenudeo.text), "###,###,##0.00")
                lblPMNMMayoreo.Text = Format(CDec(PMNMMayoreo.text), "###,###,##0.00")
                lblPMNMayoreo.Text = Format(CDec(PMNMayoreo.text), "###,###,##0.00")
                lblPMNSMayoreo.Text = Format(CDec(PMNSMayoreo.text), "###,###,##0.00")
            Else 'Este caso va a suceder si se cambia la forma en la que armamos las listas de precios
                Me.lblPMNGramos.Text = Format(0, "###,###,##0.00")
                Me.lblPMNMenudeo.Text = Format(0, "###,###,##0.00")
                Me.lblPMNMMayoreo.Text = Format(0, "###,###,##0.00")
                Me.lblPMNMayoreo.Text = Format(0, "###,###,##0.00")
                Me.lblPMNSMayoreo.Text = Format(0, "###,###,##0.00")
            End If
        Else
            Me.lblPMNGramos.Text = Format(0, "###,###,##0.00")
            Me.lblPMNMenudeo.Text = Format(0, "###,###,##0.00")
            Me.lblPMNMMayoreo.Text = Format(0, "###,###,##0.00")
            Me.lblPMNMayoreo.Text = Format(0, "###,###,##0.00")
            Me.lblPMNSMayoreo.Text = Format(0, "###,###,##0.00")
        End If
        '04Nov14:___________________________________________________Fin
    End Sub

    ''' <summary>
    ''' Rebuilds dgvLdP from the lists stored for the product code in txtProducto. The grid is
    ''' hidden and the wait cursor shown while the rows are added.
    ''' </summary>
    Private Sub LlenarListasDePrecios(Optional SoloOpcionesDePrecio As Boolean = False)
        Dim rsDatosListasDePrecios As SqlClient.SqlDataReader = Nothing
        Dim strFila() As String = New String() {}

        Me.Cursor = Cursors.WaitCursor
        Me.dgvLdP.Visible = False

        dgvLdP.Rows.Clear()

        rsDatosListasDePrecios = Me.oMantListasDePrecios.ConsultaListasDePreciosPorProducto(pBaseDeDatos, pServidor, Me.txtProducto.Text.Trim, True)

        If rsDatosListasDePrecios.HasRows = True Then
            While rsDatosListasDePrecios.Read = True
                With Me.dgvLdP
                    strFila = New String() {rsDatosListasDePrecios!Lista,
                                            Format(rsDatosListasDePrecios!Porcentaje, "##0.00"),
                                            IIf(Len(rsDatosListasDePrecios!Signo.ToString.Trim) = 0,
                                                "",
                                                rsDatosListasDePrecios!Signo),
                                            Format(rsDatosListasDePrecios("Cantidad de producto"), "##0.000")}

                    .Rows.Add(strFila)
                End With
            End While

            rsDatosListasDePrecios.Close()
        Else
            ' When the product has no lists, SinPrecios is set and a single placeholder row of
            ' zeros is shown, so the grid is never left empty.
            SinPrecios = True

            strFila = New String() {0,
                                    Format(0, "##0.00"),
                                    "",
                                    Format(0, "##0.000")}

            With Me.dgvLdP
                .Rows.Add(strFila)
            End With

        End If
        rsDatosListasDePrecios.Close()

        Me.dgvLdP.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Uses the same row format as LlenarListasDePrecios but reads from a reader the caller already
    ''' opened, and appends to whatever dgvLdP already holds. CantidadDeListas returns the number of
    ''' rows added, so three records give 3 and an empty reader gives 0.
    ''' </summary>
    Private Sub MoverDatosListasDePreciosBase(rsLDP As SqlClient.SqlDataReader,
                                              ByRef CantidadDeListas As Integer)

        Dim strFila() As String = New String() {}
        Dim CantidadDeListag As Integer = 0

        Me.Cursor = Cursors.WaitCursor
        Me.dgvLdP.Visible = False

        If rsLDP.HasRows = True Then
            While rsLDP.Read = True
                With dgvLdP
                    strFila = New String() {rsLDP!Lista,
                                            Format(rsLDP!Porcentaje, "##0.00"),
                                            IIf(Len(rsLDP!Signo.ToString.Trim) = 0,
                                                "",
                                                rsLDP!Signo),
                                            Format(rsLDP("Cantidad de producto"), "##0.000")}

                    .Rows.Add(strFila)

                    CantidadDeListag += 1
                End With
            End While

            rsLDP.Close()
        End If

        CantidadDeListas = CantidadDeListag
        Me.dgvLdP.Visible = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the Porcentaje column into ArrPorcentajesG in reader order, so three records fill
    ''' indices 0 to 2. With no rows the array keeps its previous contents.
    ''' </summary>
    Private Sub LlenarTablasDePorcentajesPorLista(rsDataG As SqlClient.SqlDataReader)
        Dim rsDatosListaDeG As SqlClient.SqlDataReader = rsDataG
        Dim ContadorG As Integer = 0

        If rsDatosListaDeG.HasRows = True Then
            ReDim ArrPorcentajesG(ContadorG)

            While (rsDatosListaDeG.Read = True)

                ' ReDim Preserve grows the array by one slot for each row while keeping the
                ' earlier values.
                ReDim Preserve ArrPorcentajesG(ContadorG)
                ' rsDataG and rsDatosListaDeG are the same reader object, so this reads the
                ' current row.
                ArrPorcentajesG(ContadorG) = rsDataG!Porcentaje

                ContadorG += 1
            End While
            rsDatosListaDeG.Close()
        End If

        rsDatosListaDeG = Nothing
    End Sub

#End Region
#Region "Grid"

    ''' <summary>
    ''' Opens the product search dialog modally after passing it the database, server and user name.
    ''' It returns the chosen registration number, or an empty string when the dialog was closed
    ''' with Escape, nothing was chosen or an exception occurred.
    ''' </summary>
    Private Function BuscarProducto()
        Dim strProductoBuscado As String = ""

        Dim frmBuscarProd As New frmBuscarProducto

        With frmBuscarProd
            .UcBuscarP1.BaseDeDatos = pBaseDeDatos
            .UcBuscarP1.Servidor = pServidor
            .UcBuscarP1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscarP1.InicializarControl()
            .Visible = False
            .StartPosition = FormStartPosition.CenterScreen
            .ShowDialog(Me)

            Try
                If CerrarPorEscape = False Then
                    If Len(.UcBuscarP1.NumeroDeRegistro) > 0 Then
                        strProductoBuscado = .UcBuscarP1.NumeroDeRegistro
                    End If
                End If
                ' Clears the shared Escape flag after each dialog so that the next search starts
                ' from a clean state.
                CerrarPorEscape = False
            Catch ex As Exception
                strProductoBuscado = ""
            End Try
        End With  'frmBuscarProd

        frmBuscarProd.Dispose()

        Return strProductoBuscado
    End Function

    ''' <summary>
    ''' Returns the Descripcion of the first matching product, or an empty string when the code has
    ''' no record.
    ''' </summary>
    Private Function BuscarNombreDelProducto(CodigoABuscar As String)
        Dim strNombreDelProducto As String = ""
        Dim rsNombreDelProducto As SqlClient.SqlDataReader = Nothing

        rsNombreDelProducto = oMantProductos.DatosProductoSinExistencia(pBaseDeDatos, pServidor, CodigoABuscar)

        If rsNombreDelProducto.HasRows = True Then

            rsNombreDelProducto.Read()
            strNombreDelProducto = rsNombreDelProducto!Descripcion

        End If

        rsNombreDelProducto.Close()

        Return strNombreDelProducto
    End Function

    ''' <summary>
    ''' Reads the SAT catalogue description from the "ProductoSAT" table of the returned DataSet,
    ''' using only the first row.
    ''' </summary>
    Private Function BuscarNombreDelProductoSAT(CodigoABuscar As String) As String
        Dim strNombreDelProducto As String = ""

        Dim dstDatosProductoSAT As DataSet = Nothing
        dstDatosProductoSAT = oConsCatSAT.DSConsultaNombreDeProducto(pBaseDeDatos, pServidor, CodigoABuscar)

        If dstDatosProductoSAT.Tables("ProductoSAT").Rows.Count > 0 Then
            strNombreDelProducto = dstDatosProductoSAT.Tables("ProductoSAT").Rows(0).Item("Descripcion")
        End If

        Return strNombreDelProducto
    End Function

    ''' <summary>
    ''' Profit per piece is the rounded price minus the piece price, so 12.50 - 10.00 gives 2.50.
    ''' </summary>
    Private Function CalculaUtilidadPorPieza(PrecioRedondeado As Decimal, PrecioPorPieza As Decimal) As Decimal
        Return PrecioRedondeado - PrecioPorPieza
    End Function

    ''' <summary>
    ''' Multiplies the per-piece profit by the quantity, so 2.50 times 4 gives 10.00.
    ''' </summary>
    Private Function CalculaUtilidadTotal(UtilidadPorPieza As Decimal, Cantidad As Decimal) As Decimal
        Return UtilidadPorPieza * Cantidad
    End Function

#End Region
    'Incrustado fin 03/Oct/2023


End Class
