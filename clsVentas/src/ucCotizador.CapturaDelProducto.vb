' Handles product capture and editing in the dgvCaja grid. A click on a row's "Modificar" or
' "Borrar" column first subtracts that row's stored amounts from the totals and deletes its quote
' and tax records. For "Modificar" it then reloads the row for editing in capture state 5; for
' "Borrar" it removes the row. ProcesaLaCapturaDelProducto looks the product up, rejects cancelled
' products and products without a ClaveProdServ, reserves and numbers a grid row, and copies the
' product's fields into it. It then either prices the row or moves txtProcesoDeCaptura to the next
' capture step. ProcesaLaCapturaDeLaDescripcion stores the description, can ask for a serial
' number, and moves on to quantity capture.
Imports clsNumDeSerie

Partial Public Class ucCotizador
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Acts only when no capture is in progress (txtProcesoDeCaptura equals 0), so a row cannot be
    ''' edited or deleted halfway through another product's capture.
    ''' </summary>
    Private Sub dgvCaja_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCaja.CellClick

        ' Header cells report an index of -1, so clicks on column or row headers are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If txtProcesoDeCaptura.Text = 0 Then
                cNumeroDeRenglon = e.RowIndex
                If dgvCaja.Columns(e.ColumnIndex).Name = "Modificar" Then
                    ' The PM fields remember the row and its column 3 description. In manual mode,
                    ' ProcesaLaCapturaDelProducto reuses them to put the product back in the same
                    ' row and to propose the old description.
                    PMActivo = True
                    PMDescripcion = dgvCaja.Item(3, cNumeroDeRenglon).Value
                    PMRenglon = cNumeroDeRenglon
                    ' Totals are reduced while the row still holds its values. Column 1 is the
                    ' product key and column 0 the record number written by
                    ' ProcesaLaCapturaDelProducto. Both are read here, before anything clears the
                    ' row.
                    ObtenerLosValoresGuardadosYRestarlos(cNumeroDeRenglon, dgvCaja, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtSubTotalO, txtTotalEnPuntos)
                    BorrarRegistroDeCotizaciones(dgvCaja.Item(1, cNumeroDeRenglon).Value, dgvCaja.Item(0, cNumeroDeRenglon).Value)
                    BorrarRegistroDeGridDeImpuestos(dgvCaja.Item(1, cNumeroDeRenglon).Value, cNumeroDeRenglon)
                    ' Editing goes through manual capture, so the user is told, and the manual
                    ' check box is set before the product is captured again.
                    If ModoDeOperacion = Operacion.Agregar Then 'Automatico
                        MsgBox("El modo de operacion se cambiará a manual para hacer la modificacion.", vbInformation, "CAMBIO DE MODO DE OPERACION")
                        chkProcesarManual.CheckState = CheckState.Checked
                    End If
                    For i = 0 To dgvCaja.Rows(cNumeroDeRenglon).Cells.Count - 1
                        dgvCaja.Item(i, cNumeroDeRenglon).Style.BackColor = Color.Green
                        dgvCaja.Item(i, cNumeroDeRenglon).Style.ForeColor = Color.Yellow
                    Next i
                    ' State 5 tells ProcesaLaCapturaDelProducto to reuse the record number and row
                    ' at PMRenglon instead of adding a row; txtCaptura is prefilled with the row's
                    ' product key.
                    txtProcesoDeCaptura.Text = 5
                    txtCaptura.Text = dgvCaja.Item(1, cNumeroDeRenglon).Value
                    cboPrecio.Items.Clear()
                    cboPrecio.Enabled = False
                    cboPrecio.Visible = False
                    txtCaptura.Enabled = True
                    txtCaptura.Visible = True
                    oProcGenerales.SeleccionaElTexto(txtCaptura)
                    txtCaptura.Focus()
                ElseIf dgvCaja.Columns(e.ColumnIndex).Name = "Borrar" Then
                    ' The row turns red while the user confirms. Cancel restores the default
                    ' colours and leaves the totals and records untouched.
                    For i = 0 To dgvCaja.Rows(cNumeroDeRenglon).Cells.Count - 1
                        dgvCaja.Item(i, cNumeroDeRenglon).Style.BackColor = Color.Red
                        dgvCaja.Item(i, cNumeroDeRenglon).Style.ForeColor = Color.Yellow
                    Next i
                    If MsgBox("El producto: [" & dgvCaja.Item(1, cNumeroDeRenglon).Value & "] será eliminado de la cuenta. Desea continuar?", vbCritical + vbOKCancel + vbDefaultButton2, "BORRAR PRODUCTO DE LA CUENTA") = vbCancel Then
                        For i = 0 To dgvCaja.Rows(cNumeroDeRenglon).Cells.Count - 1
                            dgvCaja.Item(i, cNumeroDeRenglon).Style.BackColor = Color.Empty
                            dgvCaja.Item(i, cNumeroDeRenglon).Style.ForeColor = Color.Black
                        Next i
                        Exit Sub
                    End If
                    ' Same reversal as for an edit. The amounts and keys are read from the row
                    ' before RemoveAt, because after removal the index points at a different row
                    ' or none.
                    ObtenerLosValoresGuardadosYRestarlos(cNumeroDeRenglon, dgvCaja, txtDescuentoPorClienteO, txtImpuestosO, txtAportacionExcentaO, txtTotalAPagarO, txtSubTotalO, txtTotalEnPuntos)
                    BorrarRegistroDeCotizaciones(dgvCaja.Item(1, cNumeroDeRenglon).Value, dgvCaja.Item(0, cNumeroDeRenglon).Value)
                    BorrarRegistroDeGridDeImpuestos(dgvCaja.Item(1, cNumeroDeRenglon).Value, cNumeroDeRenglon)
                    dgvCaja.Rows.RemoveAt(cNumeroDeRenglon)
                Else
                    ' A click on any other column only clears cProducto.
                    cProducto = ""
                End If
            End If
        End If


    End Sub


    ''' <summary>
    ''' Resolves a product key into a grid row. How it finishes depends on ModoDeOperacion and on
    ''' the product's "Permitir cambiar cantidad" flag: it either fills quantity 1 and prices the
    ''' row, or sets txtProcesoDeCaptura to the next step and waits for more input in txtCaptura.
    ''' </summary>
    Private Sub ProcesaLaCapturaDelProducto(ByVal Producto As String)

        dsInformacion = Nothing

        Dim cCliente As Integer = 0
        Dim dCliente As Integer = 0
        Dim cRenglones As Integer = 0

        Dim dsubtotal As Decimal = 0
        Dim dtotal As Decimal = 0
        Dim dTotalmn As Decimal = 0
        Dim dimporte As Decimal = 0
        Dim dimpimp As Decimal = 0
        Dim dimpimpe As Decimal = 0
        Dim ddescuento As Decimal = 0
        Dim ddescuentoe As Decimal = 0
        Dim dvalorpuntos As Decimal = 0
        Dim dunidadespuntos As Decimal = 0
        Dim dtotalpuntos As Object(,) = Nothing
        Dim cCambioCantidad As Object(,) = Nothing
        Dim cCambioImporte As Decimal = 0
        Dim dtotalconimpuestos As Decimal = 0

        Dim cTabla As String


        Me.Cursor = Cursors.WaitCursor
        HabilitaControlesDeCotizacion(False)
        HabilitaBotonesYGrid(False)

        ' A client box that is blank or not numeric is looked up as client 0.
        If IsNumeric(txtCliente.Text) = True Then
            cCliente = txtCliente.Text
        Else
            cCliente = 0
        End If

        dsInformacion = BuscarElProductoEspecificado(Producto, cCliente)

        cTabla = Nothing

        ' The lookup tries "Producto" first, then "ProductoXCDB". If both are empty, a search
        ' dialog opens. Its chosen record becomes the new Producto; an empty choice clears
        ' txtCaptura. An error while reading the choice only reselects the text.
        If dsInformacion.Tables("Producto").Rows.Count = 0 Then
            If dsInformacion.Tables("ProductoXCDB").Rows.Count = 0 Then
                cTabla = Nothing
                Dim frm As New frmBuscarPorProducto
                With frm
                    .UcBuscarXP1.Servidor = pServidor
                    .UcBuscarXP1.BaseDeDatos = pBaseDeDatos
                    .UcBuscarXP1.CadenaDeBusqueda = txtCaptura.Text.Trim
                    .UcBuscarXP1.NombreDeUsuario = pNombreDeUsuario
                    .UcBuscarXP1.BuscarRegistros(txtCaptura.Text.Trim)
                End With
                frm.ShowDialog(Me)
                Try
                    If Len(frm.UcBuscarXP1.NumeroDeRegistro.Trim) = 0 Then
                        txtCaptura.Text = ""
                    Else
                        txtCaptura.Text = Trim(frm.UcBuscarXP1.NumeroDeRegistro.Trim)
                        Producto = txtCaptura.Text.Trim
                    End If
                Catch ex As Exception
                    oProcGenerales.SeleccionaElTexto(txtCaptura)
                End Try
                frm.Dispose()

            Else
                cTabla = "ProductoXCDB"
            End If
        Else
            cTabla = "Producto"
        End If
        ' After the dialog the lookup runs again with the possibly changed key. If it still finds
        ' nothing, cTabla stays Nothing, every step below is skipped and only the cursor is reset.
        If cTabla = Nothing Then
            dsInformacion = BuscarElProductoEspecificado(Producto, cCliente)
            If dsInformacion.Tables("Producto").Rows.Count = 0 Then
                If dsInformacion.Tables("ProductoXCDB").Rows.Count = 0 Then
                    cTabla = Nothing
                Else
                    cTabla = "ProductoXCDB"
                End If
            Else
                cTabla = "Producto"
            End If
        End If

        If Not cTabla = Nothing Then

            ' Only the first row of the chosen table is examined. A cancelled flag of 1 stops the
            ' capture before any grid row is added.
            If dsInformacion.Tables(cTabla).Rows(0).Item("Producto cancelado") = 1 Then
                MsgBox("El producto esta cancelado, verifique su informacion.", vbCritical, "PRODUCTO CANCELADO")
                HabilitaBotonesYGrid(True)
                Me.Cursor = Cursors.Default
                txtCaptura.Focus()
                Exit Sub
            End If

            ' A blank ClaveProdServ also stops the capture, again before the grid is touched.
            If dsInformacion.Tables(cTabla).Rows(0).Item("ClaveProdServ").ToString.Trim = "" Then
                MsgBox("El producto aun no cuenta con una [Clave de Producto o Servicio] del catalogo [SATClaveProdServ]. Verifique la información en el catálogo de productos del sistema AVI5 e intentelo de nuevo.", vbCritical, "CLAVE DE PRODUCTO O SERVICIO NO ASIGNADO DESDE EL CATALOGO DEL SAT.")
                HabilitaBotonesYGrid(True)
                Me.Cursor = Cursors.Default
                txtCaptura.Focus()
                Exit Sub
            End If

            'Buscar y actualizar la informacion de precios.

            If txtProcesoDeCaptura.Text = 0 Then
                ' A new row is added only when the grid is empty or when the last row already has
                ' both column 1 and column 12 filled. An unfinished last row is reused.
                If dgvCaja.Rows.Count = 0 Then
                    dgvCaja.Rows.Add()
                Else
                    If dgvCaja.Item(1, dgvCaja.Rows.Count - 1).Value > "" And dgvCaja.Item(12, dgvCaja.Rows.Count - 1).Value > "" Then dgvCaja.Rows.Add()
                End If
                MostrarElUltimoRegistroCapturado()
                cNumeroDeRenglon = dgvCaja.Rows.Count - 1
                If dgvCaja.Rows.Count = 1 Then
                    cNumeroDeRenglon = dgvCaja.Rows.Count - 1
                Else
                    ' Record number for the new last row. With 3 rows, if the previous row (index
                    ' 1) holds 1, the number becomes 2 (Rows.Count - 1). If it holds 7, the number
                    ' becomes 8. If it holds no number, the number becomes 2.
                    If IsNumeric(dgvCaja.Item(0, dgvCaja.Rows.Count - 2).Value) = True Then
                        If dgvCaja.Item(0, dgvCaja.Rows.Count - 2).Value = dgvCaja.Rows.Count - 2 Then
                            cNumeroDeRegistro = dgvCaja.Rows.Count - 1
                        Else
                            cNumeroDeRegistro = dgvCaja.Item(0, dgvCaja.Rows.Count - 2).Value + 1
                        End If
                    Else
                        cNumeroDeRegistro = dgvCaja.Rows.Count - 1
                    End If
                End If
                ' Column 0 receives the record number, which the delete handlers later pass to
                ' BorrarRegistroDeCotizaciones.
                dgvCaja.Item(0, dgvCaja.Rows.Count - 1).Value = cNumeroDeRegistro
            ElseIf txtProcesoDeCaptura.Text = 5 Then
                'Habra una edicion de registros
                cNumeroDeRegistro = dgvCaja.Item(0, PMRenglon).Value
                ' In edit mode (state 5), the row and record number come from the row picked in
                ' dgvCaja_CellClick.
                cNumeroDeRenglon = PMRenglon
            End If

            UltimoProducto = Trim(txtCaptura.Text)

            ' Price structure reset to 18 by 1 before it is rebuilt for this product.
            ReDim ArrPrecios(17, 0)

            ' These product flags are kept in fields so later capture steps can decide whether
            ' quantity, amount or description may be changed.
            cTipoDeMoneda = dsInformacion.Tables(cTabla).Rows(0).Item("Moneda")
            cPermiteFracciones = dsInformacion.Tables(cTabla).Rows(0).Item("Permite fracciones")
            cPermiteCambiarCantidad = dsInformacion.Tables(cTabla).Rows(0).Item("Permitir cambiar cantidad de producto")
            cPermiteCambiarImporte = dsInformacion.Tables(cTabla).Rows(0).Item("Permitir cambiar importe del producto")
            cPermiteCambiarDescripcion = dsInformacion.Tables(cTabla).Rows(0).Item("Permitir cambiar descripcion del producto")

            MueveElCampoProductoAlGrid(Producto, cNumeroDeRenglon, dgvCaja, cProducto)
            MueveClaveProdServAlGrid(dsInformacion.Tables(cTabla).Rows(0).Item("ClaveProdServ").ToString.Trim, cNumeroDeRenglon, dgvCaja, cClaveProdServ)
            MueveUnidadAlGrid(dsInformacion.Tables(cTabla).Rows(0).Item("UnidadDeMedidaDescripcion").ToString.Trim, cNumeroDeRenglon, dgvCaja, cUnidad)
            MueveClaveUnidadAlGrid(dsInformacion.Tables(cTabla).Rows(0).Item("ClaveUnidad").ToString.Trim, cNumeroDeRenglon, dgvCaja, cClaveUnidad)
            ' The "Permite fracciones" flag is stored in the grid as 1 or 0.
            MuevePermitirFraccionesAlGrid(IIf(dsInformacion.Tables(cTabla).Rows(0).Item("Permite fracciones"), 1, 0), cNumeroDeRenglon, dgvCaja, cPermitirFracciones)

            ' Automatic mode: the catalogue description is used directly, with no description
            ' step.
            If ModoDeOperacion = Operacion.Agregar Then

                MueveLaDescripcionAlGrid(dsInformacion.Tables(cTabla).Rows(0).Item("Descripcion").ToString.Trim, cNumeroDeRenglon, dgvCaja, cDescripcion)

                'Modo automático
                If cPermiteCambiarCantidad = True Then
                    'Cambiamos a Modo manual
                    txtProcesoDeCaptura.Text = PorCaptura.Cantidad
                    ' Quantity capture starts with "1.000" selected, so typing replaces it.
                    txtCaptura.Text = "1.000"
                    txtCaptura.Visible = True
                    txtCaptura.Enabled = True
                    cboPrecio.Visible = False
                    cboPrecio.Enabled = False
                    oProcGenerales.SeleccionaElTexto(txtCaptura)
                    txtCaptura.Focus()
                Else
                    'Terminamos el proceso
                    MueveCantidadAlGrid(1, cNumeroDeRenglon, dgvCaja, cCantidad)
                    ' The price field is "LDPXPL" when txtListaDePrecios holds a nonzero number
                    ' and "LDP" otherwise. Examples: "3" gives LDPXPL; "0" or "" gives LDP.
                    Dim CampoDeListaDePrecio As String = Nothing
                    If IsNumeric(txtListaDePrecios.Text) Then 'si hay definida una lista de precios
                        If txtListaDePrecios.Text <> 0 Then
                            CampoDeListaDePrecio = "LDPXPL"
                        Else
                            CampoDeListaDePrecio = "LDP"
                        End If
                    Else
                        CampoDeListaDePrecio = "LDP"
                    End If
                    If cTabla <> Nothing Then
                        ' The amount and point locals start at zero. After
                        ' ArmaEstructuraParaMostrarPrecioDeVenta they are passed to
                        ' MuevePreciosYTotales, which posts the row's prices and totals.
                        ArrPrecios = ArmaEstructuraParaMostrarPrecioDeVenta(dsInformacion, cProducto, cDescripcion, dsInformacion.Tables(cTabla).Rows(0).Item("Moneda"), CampoDeListaDePrecio, cCantidad, 1, cRenglones, dCliente, dsubtotal, dtotal, dTotalmn, dimporte, dimpimp, dimpimpe, ddescuento, ddescuentoe, dvalorpuntos, dunidadespuntos, dtotalpuntos, cCambioCantidad, cCambioImporte, dtotalconimpuestos)
                        MuevePreciosYTotales(dsubtotal, dtotal, dTotalmn, dimporte, dimpimp, dimpimpe, ddescuento, ddescuentoe, dvalorpuntos, dunidadespuntos, dtotalpuntos, cCambioCantidad, cCambioImporte, cRenglones, dCliente, dtotalconimpuestos)
                    Else
                        MsgBox("No se ha encontrado informacion del precio. Indique el precio del producto.", vbExclamation, "PRECIO DEL PRODUCTO")
                        txtProcesoDeCaptura.Text = PorCaptura.Precio
                        txtCaptura.Text = Format(1, "###,###,###,##0.00")
                        txtCaptura.Visible = True
                        txtCaptura.Enabled = True
                        cboPrecio.Visible = False
                        cboPrecio.Enabled = False
                        oProcGenerales.SeleccionaElTexto(txtCaptura)
                        txtCaptura.Focus()
                    End If
                    ' After automatic pricing, Cancelar is enabled and the capture box is cleared
                    ' for the next product.
                    btnCancelar.Enabled = True
                    txtCaptura.Text = ""
                End If
            Else
                'Modo manual
                txtProcesoDeCaptura.Text = 1
                ' Manual mode moves to state 1, description capture. When an edit is active, the
                ' row's previous description is proposed and the PM fields are reset, so the next
                ' product is captured as a new one.
                If PMActivo = True Then
                    txtCaptura.Text = PMDescripcion.Trim
                    PMActivo = False
                    PMRenglon = 0
                    PMDescripcion = ""

                Else
                    txtCaptura.Text = dsInformacion.Tables(cTabla).Rows(0).Item("Descripcion").ToString.Trim
                End If
                oProcGenerales.SeleccionaElTexto(txtCaptura)
                txtCaptura.Focus()
            End If

        End If

        Me.Cursor = Cursors.Default

    End Sub

  ''' <summary>
  ''' An empty or blank description does nothing, and the capture state stays where it was.
  ''' </summary>
  Private Sub ProcesaLaCapturaDeLaDescripcion(ByVal Descripcion As String)

    ' When the product has serial numbers, a serial is chosen before the description is written.
    ' The steps below run whether or not a serial was accepted.
    If Len(Descripcion.ToString.Trim) > 0 Then
      'habilita numero de serie por el dsInformacion
      If dsInformacion.Tables("Series").Rows.Count > 0 Then MuestraVentanaDeSeleccionDeNumeroDeSerie(dgvCaja.Rows.Count - 1)
      MueveLaDescripcionAlGrid(Descripcion, cNumeroDeRenglon, dgvCaja, cDescripcion)
      ' Quantity capture follows. The +1 and -1 buttons are enabled for it.
      txtProcesoDeCaptura.Text = PorCaptura.Cantidad
      btnIncrementa1.Enabled = True
      btnDisminuye1.Enabled = True
      txtCaptura.Text = "1.000"
      txtCaptura.Visible = True
      txtCaptura.Enabled = True
      cboPrecio.Visible = False
      cboPrecio.Enabled = False
      oProcGenerales.SeleccionaElTexto(txtCaptura)
      txtCaptura.Focus()
    End If

  End Sub

  ''' <summary>
  ''' Opens the serial number picker for the product in txtCaptura and stores the chosen serial in
  ''' column 15 of row cNumeroDeRenglon. Empty or duplicate choices are rejected with a message.
  ''' </summary>
  Private Sub MuestraVentanaDeSeleccionDeNumeroDeSerie(ByVal RenglonActual As Integer)
    Dim loEncontrado As Boolean = False
    If dsInformacion.Tables("Series").Rows.Count > 0 Then
      Dim frm As New frmNumDeSerie
      With frm
        .UcNumDeSerie1.Servidor = pServidor
        .UcNumDeSerie1.BaseDeDatos = pBaseDeDatos
        .UcNumDeSerie1.Producto = Trim(txtCaptura.Text)
        .UcNumDeSerie1.NombreDeUsuario = pNombreDeUsuario
        ' The form is hidden before ShowDialog, which then shows it modally.
        .Visible = False

      End With
      frm.ShowDialog(Me)
      ' No serial chosen: the form is disposed and nothing is written to the grid.
      If Len(frm.UcNumDeSerie1.Serie.Trim) = 0 Then
        MsgBox("Debe seleccionar un numero de serie del producto en venta", vbExclamation, "SELECCIONE UN NUMERO DE SERIE")
        txtCaptura.Focus()
        frm.Dispose()
        Exit Sub
      Else
        Dim lnSerie As Long
        If Long.TryParse(frm.UcNumDeSerie1.Serie.Trim, lnSerie) Then
          ' A whole-number serial is turned into its numeric form, so "0042" is stored and
          ' compared as "42". Any other serial is kept as selected, trimmed.
          cNumeroDeSerie = lnSerie.ToString
        Else
          cNumeroDeSerie = frm.UcNumDeSerie1.Serie.Trim
        End If
          'Ponemos la busqueda del numero de serie en el grid
          loEncontrado = False
          ' Every grid row is compared, including the current one. Convert.ToString turns an empty
          ' cell into "", so empty cells do not match a chosen serial.
          For Each dr As DataGridViewRow In dgvCaja.Rows
            If Convert.ToString(dr.Cells("NumeroDeSerie").Value) = cNumeroDeSerie Then
              loEncontrado = True
              Exit For
            End If
          Next
          ' Only a serial that appears in no other row is stored. A duplicate leaves column 15
          ' unchanged.
          If Not loEncontrado Then
            'Mueve el numero de serie en el renglon actual
            dgvCaja.Item(15, cNumeroDeRenglon).Value = cNumeroDeSerie
          Else
            MsgBox("El numero de serie: <" & cNumeroDeSerie.Trim & "> ya esta registrado en otro producto.", vbExclamation, "NUMERO DE SERIE DUPLICADO")
            txtCaptura.Focus()
            frm.Dispose()
            Exit Sub
          End If
      End If

      ' The form is disposed on the normal path as well as on both early exits.
      frm.Dispose()
    End If
  End Sub
End Class
