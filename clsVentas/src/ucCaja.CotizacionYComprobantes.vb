' Runs the cash register's sale flow: it loads a saved quotation into the sale grid, searches for
' and replays product captures, resets the screen for a new operation, and prints tickets, payment
' receipts and notes. These routines share the control's fields, such as the per-line tax arrays
' cDetImpRet and cDetImpTra, the credit fields LimiteDeCredito and Disponible, CerrarPorEscape and
' UltimoProducto. Loading a quotation happens in a fixed order: fetch the data set, fill the
' controls and grid, move the record into the sale, then unlock the sale controls.
Imports clases = evdeRia
Imports System.Data.SqlClient
Imports clsProcGenerales
Imports clsFactura
Imports clsDesgloseDelIVA
Imports clsNumDeSerie
Imports clsLevantaPDFXML
Imports clsImprimirComprobanteP
Imports clsImprimirNota
Imports clsImprimirTicket
Imports AviRptCotizaciones
Imports clsImprimirNotaDeCredito
Imports AddaRenmeno
Imports clsCapturarPago
Imports System.Web.Services.Protocols
Imports System.Web.Services
Partial Public Class ucCaja
    Inherits System.Windows.Forms.UserControl
#Region "Definiciones"


#End Region
#Region "Funciones"
    ''' <summary>
    ''' Clears every tax entry stored for one grid line, withheld taxes first and then transferred
    ''' taxes. Dimension 1 of each array indexes the entries, so an array sized (4,2) clears entries
    ''' 0 to 2. Each loop has its own Try, so a missing or out-of-range Secuencia in one array does
    ''' not stop the other array from being cleared.
    ''' </summary>
    Private Sub BorrarRegistroDeGridDeImpuestos(ByVal Producto As String, ByVal Secuencia As Integer)
        Dim i As Integer = 0
        Try
            For i = 0 To cDetImpRet(Secuencia).GetUpperBound(1)
                cDetImpRet(Secuencia)(0, i) = "" 'Clave
                cDetImpRet(Secuencia)(1, i) = 0 'Base
                cDetImpRet(Secuencia)(2, i) = 0 'Porcentaje
                cDetImpRet(Secuencia)(3, i) = "" 'Operacion
                cDetImpRet(Secuencia)(4, i) = 0 'Importe
            Next
        Catch ex As Exception
        End Try
        i = 0
        Try
            ' Uses the same row layout as the withheld array above: key, base, percentage,
            ' operation and amount.
            For i = 0 To cDetImpTra(Secuencia).GetUpperBound(1)
                cDetImpTra(Secuencia)(0, i) = ""
                cDetImpTra(Secuencia)(1, i) = 0
                cDetImpTra(Secuencia)(2, i) = 0
                cDetImpTra(Secuencia)(3, i) = ""
                cDetImpTra(Secuencia)(4, i) = 0
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BuscarProducto()
        Dim frm As New frmBuscarProducto
        With frm
            .UcBuscarP1.BaseDeDatos = pBaseDeDatos
            .UcBuscarP1.Servidor = pServidor
            .UcBuscarP1.NombreDeUsuario = pNombreDeUsuario
            ' ShowDialog throws if the form is already visible, so the form is kept hidden until
            ' it is shown modally.
            .Visible = False
            .ShowDialog(Me)
            Try
                ' The result is used only when the dialog was not cancelled with Escape and it
                ' returned a non-empty record number. The number is then processed as a product
                ' capture.
                If Not CerrarPorEscape Then
                    If Len(.UcBuscarP1.NumeroDeRegistro) > 0 Then
                        txtProcesoDeCaptura.Text = PorCaptura.Producto
                        txtCaptura.Text = .UcBuscarP1.NumeroDeRegistro
                        ProcesaLaCapturaDelProducto(txtCaptura.Text)
                    End If
                End If
                ' Resets the shared flag so the next search starts without it set.
                CerrarPorEscape = False
            Catch
                ' Any failure while processing the chosen product leaves the capture box empty.
                txtCaptura.Text = ""
            End Try
        End With
        frm.Dispose()
    End Sub
    Private Sub CargaCotizacionAVenta()
        Dim CotizacionOK As Boolean = False
        Dim AportacionExcenta As Decimal = 0.0
        Dim OtrosCargos As Decimal = 0.0
        Dim FacCliente As Boolean = False
        ' Sets the credit limit and available credit to zero for each quotation before the
        ' quotation data is loaded.
        LimiteDeCredito = 0.0
        Disponible = 0.0
        Me.Cursor = Cursors.WaitCursor
        Dim DS As DataSet = BuscarInformacionDeCotizacion(pBaseDeDatos, pServidor, pAlmacen, txtCotizacion.Text)
        ' A quotation is loaded only when the data set's "Cotizacion" table has rows. Otherwise
        ' the user is told it was not found and the screen is left as it was.
        If DS.Tables("Cotizacion").Rows.Count > 0 Then
            Dim ObjCotizacion As New clsCargarCotizacion
            With ObjCotizacion

                ' Fills the header text boxes, totals, client data, points, sub-client list, grid
                ' and transferred-tax array from DS. Vendor, client and validity checks use
                ' pVigenciaDeCotizacionesEnDias. CotizacionOK and FacCliente are passed in but not
                ' read after this call.
                .CargarCotizacionEnControl(pBaseDeDatos, pServidor,
                                           txtCotizacion, txtAlmacen, txtFechaDeCotizacion, txtVendedor, txtCliente, DS,
                                           txtDescuentoPorClienteO, AportacionExcenta,
                                           OtrosCargos, txtAportacionExcentaO, txtTotalAPagarO, txtNombreDelCliente, txtPorcentajeDeComision,
                                           txtNombreDelVendedor, CotizacionOK, txtImpuestosO, txtSubTotalO, FacCliente,
                                           LimiteDeCredito, Disponible, txtAlarma, txtListaDePrecios, txtPuntosAcumulados, txtPuntosXVentaO,
                                           txtPuntosXVenta1, cboSubCliente, ArrSubCliente, pVigenciaDeCotizacionesEnDias,
                                           dgvCaja, cDetImpTra, ttCotizacion)
            End With
            ' Runs only after the grid is filled. After the record moves, the controls switch to
            ' editing mode and the register and cancel buttons become available.
            MoverRegistroDeCotizacionAVenta()
            ControlesCotizacionRecuperada()
            btnRegistrar.Enabled = True
            btnCancelar.Enabled = True
        Else
            MsgBox("No se encontro la cotizacion solicitada", MsgBoxStyle.Exclamation, "COTIZACION NO ENCONTRADA")
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Sub CargarPelicula()
    End Sub
    Private Sub ClicEnBtnF1()
        ' The text is compared to the number 0 by VB conversion. The last product is repeated only
        ' when the capture mode is 0 and a previous product exists.
        If txtProcesoDeCaptura.Text = 0 Then
            If IsNothing(UltimoProducto) Then
                MsgBox("No hay un producto registrado que procesar", MsgBoxStyle.Exclamation, "NO HAY PRODUCTO PROCESADO")
            Else
                txtCaptura.Text = UltimoProducto.ToString.Trim
                ProcesaLaCapturaDelProducto(txtCaptura.Text)
            End If
        End If
    End Sub

    Private Sub ControlesCotizacionRecuperada()
        ' Locks the quotation number so the loaded quotation cannot be swapped, and unlocks the
        ' vendor, client and product capture.
        txtCotizacion.Enabled = False
        btnBuscarCotizacion.Enabled = False
        txtVendedor.Enabled = True
        btnBuscarVendedor.Enabled = True
        txtCliente.Enabled = True
        btnBuscarCliente.Enabled = True
        cboSubCliente.Enabled = True
        HabilitarCheckBox(True)
        ' Checkbox states are restored from the user's registry settings under "AVI5"/"OPVIS". The
        ' default of 1 means Checked when no value is stored.
        chkProcesarManual.CheckState = GetSetting("AVI5", "OPVIS", "manual", 1)
        chkMostrarDesgloseDePrecios.CheckState = GetSetting("AVI5", "OPVIS", "dsgprec", 1)
        txtCaptura.Enabled = True
        txtCaptura.Visible = True
        txtCaptura.Enabled = True
        cboPrecio.Visible = False
        cboPrecio.Enabled = False
        If pManejaSistemaDePuntos = False Then
            gbPuntos.Visible = False
        Else
            gbPuntos.Visible = True
        End If
        txtVendedor.Focus()
    End Sub
    Public Sub ControlesEnInicioDeOperacion()
        'Modificar el : 10 Julio 2014 Se incluyo lo Nuevo de Puntos

        txtCotizacion.Text = 0
        txtCotizacion.Enabled = True
        btnBuscarCotizacion.Enabled = True
        txtFechaDeCotizacion.Text = ""
        txtVendedor.Text = 0
        txtVendedor.Enabled = True
        btnBuscarVendedor.Enabled = True
        txtPorcentajeDeComision.Text = 0
        txtNombreDelVendedor.Text = ""
        RFCCliente = ""
        txtCliente.Text = pClienteGenerico
        ' A positive pClienteGenerico means a default client is configured. Its name, price list,
        ' points and sub-clients are looked up. If the lookup fails, the client fields are
        ' cleared.
        Dim ManejaClienteGenericoPropio = pClienteGenerico > 0
        If ManejaClienteGenericoPropio Then
            Dim DatoAdicional As String = ""
            Dim CURPCliente As String = ""
            Dim EstaOK As Boolean = BuscarInformacionDelCliente(pBaseDeDatos, pServidor, txtCliente.Text, RFCCliente, pManejaSistemaDePuntos, LimiteDeCredito, Disponible, txtAlarma.Text, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, ClaveRegimenFiscal, RegimenFiscal, txtNombreDelCliente.Text, txtListaDePrecios.Text, DatoAdicional, CURPCliente, txtPuntosAcumulados.Text, txtPuntosXVenta.Text, txtPuntosXVenta1.Text)
            If EstaOK Then
                ' Shows the client's CURP as an 8-second tooltip on the name box.
                AsignaToolTipAControl(txtNombreDelCliente, CURPCliente, ttCotizacion, 8000)
                BuscarInformacionSubCliente(pBaseDeDatos, pServidor, cboSubCliente, ArrSubCliente)
            Else 'No se Encontro el Cliente
                AsignaToolTipAControl(txtNombreDelCliente, "", ttCotizacion, 5000)
                LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
            End If
        Else
            txtNombreDelCliente.Text = ""
            txtPorcentajeDeComision.Text = 0
        End If

        btnBuscarCliente.Enabled = True
        cboSubCliente.Text = ""
        HabilitarCheckBox(True)
        chkProcesarManual.CheckState = GetSetting("AVI5", "OPVIS", "manual", 1)
        chkMostrarDesgloseDePrecios.CheckState = GetSetting("AVI5", "OPVIS", "dsgprec", 1)
        ' Empties the sale grid and sets the discount, total, tax and points fields back to zero
        ' for a new operation.
        dgvCaja.Rows.Clear()
        txtCaptura.Visible = True
        txtCaptura.Enabled = True
        cboPrecio.Visible = False
        cboPrecio.Enabled = False
        cboPrecio.Text = ""
        txtOperacion.Text = ""
        txtObservaciones.Text = ""
        txtPuntosAcumulados.Text = 0
        txtPuntosXVenta.Text = 0
        txtTotalEnPuntos.Text = "0.00"
        If pManejaSistemaDePuntos = False Then
            gbPuntos.Visible = False
        Else
            gbPuntos.Visible = True
        End If

        'Modificar el : 10 Julio 2014 Se incluyo lo Nuevo de Puntos

        txtDescuento.Text = "0.00"
        txtTotal.Text = "0.00"
        txtSubTotalO.Text = 0
        txtDescuentoPorClienteO.Text = 0
        txtImpuestosO.Text = 0
        txtAportacionExcentaO.Text = 0
        txtTotalAPagarO.Text = 0

    End Sub

    Private Sub GenerarTicket(ByVal Ruta As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long)
        Dim Correcto As String = ""
        Dim MsjError As String = ""
        ' a) Debemos Crear el Archivo PDF
        oImpTicket = New clsImprimirTicket.clsImprimirTicket
        Dim Imp5880 As Boolean = False
        Dim ImpPOS As Boolean = False
        ' Exactly one output format is chosen: the 5880 layout when pTicket5880 is set, otherwise
        ' POS.
        If pTicket5880 = True Then
            Imp5880 = True
            ImpPOS = False
        Else
            Imp5880 = False
            ImpPOS = True
        End If
        oImpTicket.ImprimirTicket(pServidor, pBaseDeDatos, Almacen, Caja, Operacion, 0, Imp5880, ImpPOS, True, Correcto, MsjError)
        ' A non-blank Correcto signals a problem. The value "WARNING" shows MsjError as a warning,
        ' and any other value is shown as an error code with its message.
        If Correcto.Trim > "" Then
            If Correcto = "WARNING" Then
                MsgBox("Mensaje de advertencia: [" & MsjError & "]", , "ADVERTENCIA")
            Else
                MsgBox("Codigo de error: [" & Correcto.Trim & "]. Mensaje de error: [" & MsjError & "]", , "ERROR AL GENERAR FACTURA ELECTRONICA")
            End If
        End If
    End Sub
    Private Sub GenerarComprobanteDePago(ByVal Ruta As String, ByVal Credito As Integer)
        oImpCompP = New clsImprimirComprobanteP.clsImprimirComprobanteP
        Dim Correcto As String = ""
        Dim MsjError As String = ""
        Dim Imp5880 As Boolean = False
        Dim ImpPOS As Boolean = False
        Imp5880 = False
        ImpPOS = True
        ' Prints the payment receipt for credit Credito, always in POS format.
        oImpCompP.ImprimirComprobanteP(pServidor, pBaseDeDatos, Credito, Imp5880, ImpPOS, "", "", "")
        If Correcto.Trim > "" Then
            If Correcto = "WARNING" Then
                MsgBox("Mensaje de advertencia: [" & MsjError & "]", , "ADVERTENCIA")
            Else
                MsgBox("Codigo de error: [" & Correcto.Trim & "]. Mensaje de error: [" & MsjError & "]", , "ERROR AL GENERAR FACTURA ELECTRONICA")
            End If
        End If
    End Sub
    Private Sub GenerarNota(ByVal Ruta As String, ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Long)
        Dim Correcto As String = ""
        Dim MsjError As String = ""
        ' a) Debemos Crear el Archivo PDF
        oImpNota = New clsImprimirNota.clsImprimirNota
        ' Prints the note for this operation using the configured prefix pPrefijo. Its outcome is
        ' not checked here.
        oImpNota.ImprimirNota(pServidor, pBaseDeDatos, Almacen, Caja, Operacion, 0, pPrefijo, "")
    End Sub
#End Region


End Class
