' Creates credit notes for a customer from that customer's invoices, or opens an existing note by
' its number. ProcesoDeOperacion holds the mode, and btnAceptar_Click branches on it. In add mode,
' choosing a customer loads that customer's invoices into dgvFacturas, 50 per page. Each Agregar
' click copies an invoice into dgvFacturasS, where the amount can be edited, and
' SumarizarFacturasSeleccionadas keeps txtTotalNDC equal to the sum of those rows. Accepting runs
' ValidarInformacion, then GrabarRegistro to save the header and one detail per selected invoice,
' then GenerarNotaDeCredito to build the electronic document. A cash voucher path replaces the
' last two steps when the second tab is chosen. InicializarControl must run after the connection
' properties are set.
Imports evdeRia

Public Class ucNotaDeCredito

#Region "VARIABLES PRIVADAS DEL USER CONTROL"

    ''' <summary>
    ''' Connection and context values. They are filled only through the write-only properties below
    ''' and read by every database call, so they must be set before InicializarControl runs.
    ''' </summary>
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    Private pNombreDeUsuario As String = ""
    Private pRutaDeReportes As String = ""
    Private pPrefijo As String = ""
    Private pVersionFactura As String = ""

    ''' <summary>
    ''' Holds one of the mode constants below. btnAceptar_Click uses EnEspera for looking up a note
    ''' and AgregandoRegistro for creating one. btnNuevo_Click sets the second mode;
    ''' btnCancelar_Click and InicializarControl set the first.
    ''' </summary>
    Private ProcesoDeOperacion As Integer

    Private Const EnEspera As Integer = 0
    Private Const BuscandoRegistro As Integer = 1
    Private Const AgregandoRegistro As Integer = 2
    Private Const ModificandoRegistro As Integer = 3
    Private Const BorrandoRegistro As Integer = 4

    ''' <summary>
    ''' Set from the selected tab of tabTipoDeProceso. GrabarRegistro writes invoice detail lines
    ''' only when it equals tc1_Facturas.
    ''' </summary>
    Private TipoDeProceso As Integer

    ''' <summary>
    ''' Page indexes of tabTipoDeProceso. tabTipoDeProceso_SelectedIndexChanged selects the same
    ''' index on tabProductos, so the two tab controls must keep matching page orders.
    ''' </summary>
    Private Const tc1_Facturas As Integer = 0
    Private Const tc1_NotaOTicket As Integer = 1

    ''' <summary>
    ''' Page indexes of tabProductos. ControlesAgrega, ControlesEnOperacion and
    ''' ControlesInicioOperacion return it to the invoices page.
    ''' </summary>
    Private Const tc2_Facturas As Integer = 0
    Private Const tc2_Productos As Integer = 1
    Private Const tc2_ContenidoNDC As Integer = 2

    Private Const G_Productos As Integer = 0
    Private Const G_NDC As Integer = 1

    ''' <summary>
    ''' Column positions in dgvFacturas. They must match the order of the string array built in
    ''' LlenaGridDeFacturas, which fills columns 0 to 16; gf_Columnas is that count, 17.
    ''' </summary>
    Private Const gf_Almacen As Integer = 0
    Private Const gf_Caja As Integer = 1
    Private Const gf_Operacion As Integer = 2
    Private Const gf_Cancelada As Integer = 3
    Private Const gf_Version As Integer = 4
    Private Const gf_Serie As Integer = 5
    Private Const gf_Folio As Integer = 6
    Private Const gf_Fecha As Integer = 7
    Private Const gf_FormaDePago As Integer = 8
    Private Const gf_Total As Integer = 9
    Private Const gf_Receptor As Integer = 10
    Private Const gf_RFC As Integer = 11
    Private Const gf_Nombre As Integer = 12
    Private Const gf_CVersion As Integer = 13
    Private Const gf_CUUID As Integer = 14
    Private Const gf_Agregar As Integer = 15
    Private Const gf_Seleccionada As Integer = 16
    Private Const gf_Columnas As Integer = 17

    ''' <summary>
    ''' Column positions in dgvFacturasS. They must match the array built in
    ''' LlenaGridDeFacturasSeleccionadas: nine values, so gfs_Columnas is 9.
    ''' </summary>
    Private Const gfs_Almacen As Integer = 0
    Private Const gfs_Caja As Integer = 1
    Private Const gfs_Operacion As Integer = 2
    Private Const gfs_Importe As Integer = 3
    Private Const gfs_ImporteOriginal As Integer = 4
    Private Const gfs_Porcentaje As Integer = 5
    Private Const gfs_FormaDePago As Integer = 6
    Private Const gfs_UUID As Integer = 7
    Private Const gfs_Quitar As Integer = 8
    Private Const gfs_Columnas As Integer = 9

    Private Const gd_Almacen As Integer = 0
    Private Const gd_Caja As Integer = 1
    Private Const gd_Operacion As Integer = 2
    Private Const gd_Secuencia As Integer = 3
    Private Const gd_Producto As Integer = 4
    Private Const gd_Descripcion As Integer = 5
    Private Const gd_Cantidad As Integer = 6
    Private Const gd_ImporteDeVenta As Integer = 7
    Private Const gd_CantidadDeProductoDevuelto As Integer = 8
    Private Const gd_PrecioUnitario As Integer = 9
    Private Const gd_Columnas As Integer = 10

    Private Const gn_Almacen As Integer = 0
    Private Const gn_Caja As Integer = 1
    Private Const gn_Operacion As Integer = 2
    Private Const gn_Secuencia As Integer = 3
    Private Const gn_Producto As Integer = 4
    Private Const gn_Descripcion As Integer = 5
    Private Const gn_Cantidad As Integer = 6
    Private Const gn_ImporteDeVenta As Integer = 7
    Private Const gn_PrecioUnitario As Integer = 8
    Private Const gn_NoRegistrado As Integer = 9
    Private Const gn_Columnas As Integer = 10

    ''' <summary>
    ''' Declared without a type, so these are Object. btnAceptar_Click resets all four to 0 on every
    ''' click.
    ''' </summary>
    Private iTipoDeMovimiento
    Private iConceptoDeMovimiento
    Private iAlmacen
    Private iTipoDeDocumento

    Private PrecioDeVentaOriginal As Decimal
    ''' <summary>
    ''' Loaded by ConsultaDatosGenerales. The Controles* methods and InicializarControl read it to
    ''' decide whether cboAlmacenes can be changed.
    ''' </summary>
    Private PermitirSeleccionarAlmacen As Boolean = False
    ''' <summary>
    ''' Name of the pAlmacen warehouse, read by ConsultaDatosAlmacen. InicializarControl shows it in
    ''' cboAlmacenes when warehouse selection is not permitted.
    ''' </summary>
    Private AlmacenPoliticas As String = ""
    ''' <summary>
    ''' Passed into the 4.0 note generation. A non-empty Addenda also makes GenerarNotaDeCredito
    ''' show an addenda notice after generation.
    ''' </summary>
    Private VersionDeDemostracion As Boolean = False
    Private Addenda As String = ""
    ''' <summary>
    ''' Row and column last entered in dgvFacturas, updated by dgvFacturas_RowEnter.
    ''' </summary>
    Private RenglonF As Integer = 0
    Private ColumnaF As Integer = 0

    Private RenglonP As Integer = 0
    Private ColumnaP As Integer = 0

    Private RenglonNC As Integer = 0
    Private ColumnaNC As Integer = 0

    Private objStreamWriter As System.IO.StreamWriter

    ''' <summary>
    ''' Data-access and printing helpers. Each query method used here returns an open SqlDataReader
    ''' or a DataSet, and the calling method closes the reader after reading it.
    ''' </summary>
    Private oMantNDC As New clsMantNotasDeCredito
    Private oMantKardex As New clsMantKardex
    Private oMantExecutables As New clsMantExecutables
    Private oProcGrales As New clsProcGenerales.clsProcGenerales
    Private oMantClientes As New clsMantClientes
    Private oMantOpCaja As New evdeRia.clsMantOpCaja
    Private oMantEmpresas As New evdeRia.clsMantEmpresas
    Private oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Private oMantGenerales As New evdeRia.clsMantGenerales
    Private oImpNDC As New clsImprimirNotaDeCredito.clsImprimirNotaDeCredito
    Private oFacturacion As New evdeRia.clsFacturacion
    ''' <summary>
    ''' Created anew on each call to GenerarNotaDeCredito for version 4.0. The same instance is then
    ''' used to reverse the note if generation reports an error.
    ''' </summary>
    Private oNotaDeCredito40 As clsFactura.clsNotaDeCredito40

#End Region

#Region "PROPIEDADES PUBLICADAS"

    ''' <summary>
    ''' Each write-only property just stores its value in the matching p field. Nothing is queried
    ''' again until InicializarControl or a later action reads the field.
    ''' </summary>
    Public WriteOnly Property Servidor() As String
        Set(ByVal Value As String)
            pServidor = Value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal Value As String)
            pBaseDeDatos = Value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Value As String)
            pNombreDeUsuario = Value
        End Set
    End Property

    Public WriteOnly Property Almacen() As Integer
        Set(ByVal Value As Integer)
            pAlmacen = Value
        End Set
    End Property

    Public WriteOnly Property Caja() As Integer
        Set(ByVal Value As Integer)
            pCaja = Value
        End Set
    End Property

    Public WriteOnly Property RutaDeReportes() As String
        Set(ByVal Value As String)
            pRutaDeReportes = Value
        End Set
    End Property

    Public WriteOnly Property Prefijo() As String
        Set(ByVal Value As String)
            pPrefijo = Value
        End Set
    End Property

    Public WriteOnly Property VersionFactura() As String
        Set(ByVal Value As String)
            pVersionFactura = Value
        End Set
    End Property

#End Region

#Region "COMPORTAMIENTO DE GRIDS"

    ''' <summary>
    ''' Adds the clicked invoice to dgvFacturasS when the Agregar column is clicked. Header clicks,
    ''' with a negative index, are ignored.
    ''' </summary>
    Private Sub dgvFacturas_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFacturas.CellClick
        If e.RowIndex >= 0 Then
            If e.ColumnIndex >= 0 Then
                If dgvFacturas.Columns(e.ColumnIndex).Name = "gfAgregar" Then
                    ' gf_Seleccionada marks an invoice that is already in dgvFacturasS. Quitar
                    ' clears it again, or the page's next load once Quitar ran on another page.
                    If dgvFacturas(gf_Seleccionada, e.RowIndex).Value = False Then
                        ' Secuencia stays 0 here. LlenaGridDeFacturasSeleccionadas receives it but
                        ' does not put it in the row.
                        Dim Almacen As Integer = 0
                        Dim Caja As Integer = 0
                        Dim Operacion As Int64 = 0
                        Dim Secuencia As Integer = 0
                        Dim Importe As Decimal = 0
                        Dim ImporteOriginal As Decimal = 0
                        Dim FormaDePago As String = ""
                        Dim UUID As String = ""

                        If IsNumeric(dgvFacturas(gf_Almacen, e.RowIndex).Value) Then
                            Almacen = dgvFacturas(gf_Almacen, e.RowIndex).Value
                        End If

                        If IsNumeric(dgvFacturas(gf_Caja, e.RowIndex).Value) Then
                            Caja = dgvFacturas(gf_Caja, e.RowIndex).Value
                        End If

                        If IsNumeric(dgvFacturas(gf_Operacion, e.RowIndex).Value) Then
                            Operacion = dgvFacturas(gf_Operacion, e.RowIndex).Value
                        End If

                        ' Importe and ImporteOriginal both start as the invoice total, so a new
                        ' selected row credits the full invoice until its amount is edited.
                        If IsNumeric(dgvFacturas(gf_Total, e.RowIndex).Value) Then
                            Importe = dgvFacturas(gf_Total, e.RowIndex).Value
                        End If

                        If IsNumeric(dgvFacturas(gf_Total, e.RowIndex).Value) Then
                            ImporteOriginal = dgvFacturas(gf_Total, e.RowIndex).Value
                        End If

                        ' The payment form code is copied only when it reads as a number, such as
                        ' "01". Any other text leaves FormaDePago empty.
                        If IsNumeric(dgvFacturas(gf_FormaDePago, e.RowIndex).Value) Then
                            FormaDePago = dgvFacturas(gf_FormaDePago, e.RowIndex).Value
                        End If

                        ' UUID is later used to match rows between the two grids.
                        ' LlenaGridDeFacturas stores "0" for an invoice with no complement UUID,
                        ' so that text passes this length test.
                        If dgvFacturas(gf_CUUID, e.RowIndex).Value.ToString.Trim.Length > 0 Then
                            UUID = dgvFacturas(gf_CUUID, e.RowIndex).Value
                        End If

                        ' The new row's participation starts at 0. ValidarInformacion rejects a 0
                        ' participation, so the amount must be edited in dgvFacturasS before the
                        ' note can be saved.
                        LlenaGridDeFacturasSeleccionadas(Almacen, Caja, Operacion, Secuencia, Importe, ImporteOriginal, FormaDePago, UUID)
                        dgvFacturas(gf_Agregar, e.RowIndex).Value = ""
                        dgvFacturas(gf_Seleccionada, e.RowIndex).Value = True

                        ' Recomputes txtTotalNDC so it includes the new row's amount.
                        SumarizarFacturasSeleccionadas()
                    Else
                        MsgBox("No se permite agregar mas de una vez la factura seleccionada.")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking gfsImporte lets the user change the amount credited against one selected invoice
    ''' and recomputes its participation. Clicking gfsQuitar removes the row.
    ''' </summary>
    Private Sub dgvFacturasS_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFacturasS.CellClick
        If e.RowIndex >= 0 Then
            If e.ColumnIndex >= 0 Then
                If dgvFacturasS.Columns(e.ColumnIndex).Name = "gfsImporte" Then
                    Dim Almacen As Integer = 0
                    Dim Caja As Integer = 0
                    Dim Operacion As Int64 = 0
                    Dim Importe As Decimal = 0
                    Dim UUID As String = Nothing

                    If IsNumeric(dgvFacturasS(gfs_Almacen, e.RowIndex).Value) Then
                        Almacen = dgvFacturasS(gfs_Almacen, e.RowIndex).Value
                    End If

                    If IsNumeric(dgvFacturasS(gfs_Caja, e.RowIndex).Value) Then
                        Caja = dgvFacturasS(gfs_Caja, e.RowIndex).Value
                    End If

                    If IsNumeric(dgvFacturasS(gfs_Operacion, e.RowIndex).Value) Then
                        Operacion = dgvFacturasS(gfs_Operacion, e.RowIndex).Value
                    End If

                    If IsNumeric(dgvFacturasS(gfs_Importe, e.RowIndex).Value) Then
                        Importe = dgvFacturasS(gfs_Importe, e.RowIndex).Value
                    End If

                    If dgvFacturasS(gfs_UUID, e.RowIndex).Value.ToString.Trim.Length > 0 Then
                        UUID = dgvFacturasS(gfs_UUID, e.RowIndex).Value.ToString.Trim
                    End If

                    ' The edited row turns yellow and stays that color after the dialog closes.
                    dgvFacturasS.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Yellow


                    ' frmCapturarValor is opened in mode "P" with the current amount, and its
                    ' caption shows the invoice UUID. A tbSalir value of "A" after ShowDialog
                    ' means the value was accepted.
                    Dim fValor As New frmCapturarValor

                    With fValor
                        .SeleccionDeIngreso = "P"
                        .ValorEstablecido = Importe
                        .Text = UUID
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog(Me)

                        If .tbSalir.Text = "A" Then

                            Dim ImporteOriginal As Decimal = 0
                            Dim PorcentajeAntes As Decimal = 0
                            Dim PorcentajeDespues As Decimal = 0

                            If IsNumeric(dgvFacturasS(gfs_ImporteOriginal, e.RowIndex).Value) Then
                                ImporteOriginal = dgvFacturasS(gfs_ImporteOriginal, e.RowIndex).Value
                            End If
                            PorcentajeAntes = .ValorEstablecido
                            ' Participation is the new amount as a percentage of the invoice
                            ' total. Example: an original of 1000.00 and a new amount of 250.00
                            ' give 250 * 100 / 1000 = 25.
                            PorcentajeDespues = (PorcentajeAntes * 100) / ImporteOriginal

                            ' Both values are stored as formatted text, such as "1,250.00" and
                            ' "25.000000". The readers that follow convert them back with
                            ' IsNumeric and implicit conversion.
                            dgvFacturasS(gfs_Importe, e.RowIndex).Value = Format(.ValorEstablecido, "###,###,###,##0.00")
                            dgvFacturasS(gfs_Porcentaje, e.RowIndex).Value = Format(PorcentajeDespues, "###,###,###,##0.000000")

                            SumarizarFacturasSeleccionadas()
                        End If
                    End With

                    fValor.Dispose()

                ElseIf dgvFacturasS.Columns(e.ColumnIndex).Name = "gfsQuitar" Then
                    ' The row is matched to its invoice by UUID, ignoring case, when that invoice is
                    ' on the page shown, and then the grid's current row is removed either way.
                    ' This relies on the clicked row being the current one when CellClick fires.
                    For Each Fila As DataGridViewRow In dgvFacturas.Rows
                        If CType(Fila.Cells.Item(gf_CUUID).Value, String).ToUpper = CType(dgvFacturasS(gfs_UUID, e.RowIndex).Value, String).ToUpper Then
                            Fila.Cells(gf_Agregar).Value = "Agregar"
                            Fila.Cells(gf_Seleccionada).Value = False
                            Exit For
                        End If
                    Next
                    ' Recomputes the total after the removal so txtTotalNDC matches the remaining
                    ' rows.
                    dgvFacturasS.Rows.Remove(dgvFacturasS.CurrentRow)
                    SumarizarFacturasSeleccionadas()
                End If
            End If
        End If
    End Sub

#End Region

#Region "SUBRRUTINAS DE BOTONES"

    ''' <summary>
    ''' Accept button for both modes. In EnEspera it loads the note typed in txtNotaDeCredito. In
    ''' AgregandoRegistro it either creates a credit note or, for the voucher option, a cash
    ''' voucher.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim rsNC As SqlClient.SqlDataReader = Nothing
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim resultado As Integer = 0
        Dim Prendido As Boolean = False
        Dim resultado2 As Int64 = 0
        Dim NumeroDeOperacion As Int64 = 0
        Dim Fechadeoperacion As Int64 = 0

        ' Reset on every click before either branch runs.
        iTipoDeMovimiento = 0
        iConceptoDeMovimiento = 0
        iAlmacen = 0
        iTipoDeDocumento = 0

        If ProcesoDeOperacion = EnEspera Then

            If Len(txtNotaDeCredito.Text) > 0 Then

                ' Looks up the header of the note number typed by the user.
                ' MoverDatosRsAFormulario reads its first row.
                rs = oMantNDC.DatosNotaDeCredito(pBaseDeDatos, pServidor, CType(txtNotaDeCredito.Text, Integer))
                If rs.HasRows Then

                    ' After the data is shown, the form is put into view mode, where printing is
                    ' enabled and editing is disabled.
                    MoverDatosRsAFormulario(rs)
                    tabTipoDeProceso.SelectTab(tc1_Facturas)

                    ControlesEnOperacion()

                Else
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    txtNotaDeCredito.Focus()
                End If
                ' Closed in both the found and not-found cases.
                rs.Close()

            Else
                MsgBox("Debe digitar una nota de credito", MsgBoxStyle.Exclamation, "NOTA DE CREDITO")
                txtNotaDeCredito.Focus()
            End If


        ElseIf ProcesoDeOperacion = AgregandoRegistro Then

            ' The invoices tab forces rbtnGenerarNDC on, so this path is the credit note path. The
            ' confirmation defaults to No, and answering No does nothing.
            If rbtnGenerarNDC.Checked Then
                If MsgBox("Esta apunto de generar una nota de credito, esta seguro de que desea continuar...? una vez generada la información no se podrán hacer cambios a la misma", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "GENERAR NOTA DE CREDITO") = MsgBoxResult.Yes Then

                    ' ValidarInformacion returns 0 only when no check failed. Any other value
                    ' means a message was already shown, and nothing is saved.
                    resultado2 = ValidarInformacion()

                    If resultado2 = 0 Then

                        ' GrabarRegistro returns the saved note number, or 0 when the header save
                        ' did not report OK.
                        resultado2 = GrabarRegistro()

                        If resultado2 > 0 Then

                            ' The note is saved before the electronic document is generated. If
                            ' generation fails, GenerarNotaDeCredito reverses the note itself and
                            ' sets resultado2 to 0, so no number is reported.
                            GenerarNotaDeCredito(resultado2)
                            ' The number is padded to seven digits, so note 42 is shown as
                            ' 0000042.
                            If resultado2 > 0 Then MsgBox("La nota de credito se grabó con el número: " & Format(resultado2, "0000000"), MsgBoxStyle.Exclamation, "NOTA DE CREDITO REGISTRADA")

                        End If

                    End If
                End If
            Else

                ' Voucher path. The voucher form gets the same connection values and is
                ' initialized before it is shown. Its ValeDeCaja number is read after the dialog
                ' closes.
                Dim fValeDeCaja As New frmValeDeCajaDesdeNDC
                With fValeDeCaja
                    .UcValeDeCaja1.Servidor = pServidor
                    .UcValeDeCaja1.BaseDeDatos = pBaseDeDatos
                    .UcValeDeCaja1.NombreDeUsuario = pNombreDeUsuario
                    .UcValeDeCaja1.Almacen = pAlmacen
                    .UcValeDeCaja1.Caja = pCaja
                    .UcValeDeCaja1.InicializarControl()
                    .WindowState = FormWindowState.Maximized
                    .ShowDialog(Me)
                    NumeroDeOperacion = .ValeDeCaja
                End With

                ' A Tag of "1" on the voucher form marks a saved voucher. Only then is the note
                ' recorded and applied.
                If fValeDeCaja.Tag = "1" Then
                    resultado2 = GrabarRegistro()
                    If resultado2 > 0 Then

                        ' Marks the note in txtNotaDeCredito as applied. GrabarRegistro has just
                        ' replaced that text with the saved key, and the remaining arguments are
                        ' zeros.
                        oMantNDC.AplicarNotaDeCredito(pBaseDeDatos, _
                                         pServidor, _
                                         CType(txtNotaDeCredito.Text, Integer),
                                         0,
                                         0,
                                         0)

                        MsgBox("El vale de caja se grabo con el numero " & CType(NumeroDeOperacion, String), MsgBoxStyle.Information, "VALE DE CAJA GENERADO")
                    Else
                        MsgBox("Se ha producido un error al intentar grabar el vale de caja.", MsgBoxStyle.Information, "VALE DE CAJA")
                    End If

                End If

                ' Disposed whether or not a voucher was saved.
                fValeDeCaja.Dispose()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the generic search over the AVI023CLI view. On a positive selection it fills the
    ''' customer number and name, then runs the same lookup as pressing Enter in txtCliente, which
    ''' also loads the first page of invoices.
    ''' </summary>
    Private Sub btnBuscarCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarCliente.Click
        Dim fclientes As New frmBuscar
        With fclientes
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI023CLI"
            .UcBuscar1.CampoLlave = "Cliente"
            .UcBuscar1.CampoDescripcion = "Nombre"
            .UcBuscar1.CampoFotografia = "Fotografia"
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            .Visible = False
            .ShowDialog(Me)

            ' Any exception while reading the search result clears both customer fields.
            Try

                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        ' The sender name check keeps this fill from running if another control is
                        ' ever wired to this handler.
                        If sender.name = "btnBuscarCliente" Then

                            txtCliente.Text = CType(.UcBuscar1.NumeroDeRegistro, String)
                            txtNombre.Text = .UcBuscar1.DescripcionDeRegistro
                            ProcesaNombreDeClientePorKeyPress("C")

                        End If
                    End If
                End If

            Catch ex As Exception

                If sender.name = "btnBuscarCliente" Then
                    txtCliente.Text = ""
                    txtNombre.Text = ""
                End If

            End Try


        End With

        fclientes.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the generic search over the AVI027NDC view and loads the chosen note through
    ''' btnAceptar_Click. This button and txtNotaDeCredito are disabled in add mode, so the call
    ''' takes the lookup branch.
    ''' </summary>
    Private Sub btnBuscarNDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscarNDC.Click
        Dim fNDC As New frmBuscar
        With fNDC
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI027NDC"
            .UcBuscar1.CampoLlave = "Nota de credito"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .Visible = False
            .ShowDialog(Me)

            ' Any exception while reading the search result clears the note number and
            ' description.
            Try

                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtNotaDeCredito.Text = CType(.UcBuscar1.NumeroDeRegistro, String)
                        txtDescripcion.Text = .UcBuscar1.DescripcionDeRegistro
                        btnAceptar_Click(sender, e)
                    End If
                End If

            Catch ex As Exception

                txtNotaDeCredito.Text = ""
                txtDescripcion.Text = ""

            End Try


        End With

        fNDC.Dispose()

    End Sub

    ''' <summary>
    ''' Returns to wait mode and clears the header fields. The invoice grids are not emptied here.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ProcesoDeOperacion = EnEspera
        ControlesInicioOperacion()
        txtNotaDeCredito.Focus()
    End Sub

    ''' <summary>
    ''' Printing applies only to the credit note option. The voucher option does nothing here.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If rbtnGenerarNDC.Checked Then
            ImprimirNotaDeCredito(True)
        Else
        End If
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ' Add mode must be set before ControlesAgrega, because btnAceptar_Click reads
        ' ProcesoDeOperacion.
        ProcesoDeOperacion = AgregandoRegistro
        ControlesAgrega()
    End Sub

    ''' <summary>
    ''' The four navigation buttons only delegate to the paging routines, which query the server
    ''' again for the requested page.
    ''' </summary>
    Private Sub btnInicio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInicio.Click
        btnInicioClick()
    End Sub

    Private Sub btnAtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtras.Click
        btnAtrasClick()
    End Sub

    Private Sub btnAdelante_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdelante.Click
        btnAdelanteClick()
    End Sub

    Private Sub btnFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinal.Click
        btnFinalClick()
    End Sub

#End Region

#Region "COMPORTAMIENTO DE TEXTBOX"

    ''' <summary>
    ''' Highlights the focused text field and selects its contents. The Try swallows any error from
    ''' the late-bound calls on sender.
    ''' </summary>
    Private Sub CamposAlfanumericos_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.GotFocus, txtDescripcion.GotFocus, txtNombre.GotFocus, txtNotaDeCredito.GotFocus, txtCondiciones.GotFocus, tbPagina.GotFocus
        Try

            sender.backcolor = Color.Yellow
            sender.selectall()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub CamposMoneda_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValorNdeC.GotFocus
        Try

            sender.backcolor = Color.Yellow
            sender.selectall()

        Catch ex As Exception

        End Try
    End Sub


    Private Sub CamposAlfanumericos_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.LostFocus, txtDescripcion.LostFocus, txtNombre.LostFocus, txtNotaDeCredito.LostFocus, txtCondiciones.LostFocus, tbPagina.LostFocus
        Try

            sender.backcolor = SystemColors.Control

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On leaving the field, the value is rewritten in money format. Non-numeric text becomes 0.00,
    ''' and "1500" becomes "1,500.00". ValidarInformacion compares this value with txtTotalNDC.
    ''' </summary>
    Private Sub CamposMoneda_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValorNdeC.LostFocus
        Dim ValorNdeC As Decimal = 0
        If IsNumeric(sender.text) Then
            ValorNdeC = CType(sender.text, Decimal)
        End If

        Try

            sender.Text = Format(ValorNdeC, "###,###,###,##0.00")
            sender.backcolor = SystemColors.Control

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' F2 in the note number field opens the note search.
    ''' </summary>
    Private Sub txtNotaDeCredito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNotaDeCredito.KeyDown
        If e.KeyCode = Keys.F2 Then
            If sender.name = "txtNotaDeCredito" Then
                btnBuscarNDC_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter looks up the typed customer. Any other key goes through SoloNumeros, and a key it
    ''' returns as 0 is discarded by setting Handled.
    ''' </summary>
    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        ' The character is uppercased before its code is taken. Code 13 is Enter.
        Dim KeyAscii As Short = CShort(Asc(UCase((e.KeyChar))))
        Const Enter As Short = 13

        If KeyAscii = Enter Then
            Dim Proceso As String = ""
            If sender.name = "txtCliente" Then
                Proceso = "C"
            End If
            ProcesaNombreDeClientePorKeyPress(Proceso)
        Else
            KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter is accepted with no action. Other keys are filtered through SoloNumeros with False,
    ''' and a 0 result discards the key.
    ''' </summary>
    Private Sub CamposNumericos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotaDeCredito.KeyPress, tbPagina.KeyPress
        Dim KeyAscii As Short = CShort(Asc(UCase((e.KeyChar))))
        Const Enter As Short = 13

        If KeyAscii = Enter Then

        Else

            KeyAscii = oProcGrales.SoloNumeros(KeyAscii, False)
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same filter as txtCliente_KeyPress, with True passed to SoloNumeros. Enter does nothing
    ''' here; the field is reformatted when it loses focus.
    ''' </summary>
    Private Sub CamposMoneda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorNdeC.KeyPress
        Dim KeyAscii As Short = CShort(Asc(UCase((e.KeyChar))))
        Const Enter As Short = 13

        If KeyAscii = Enter Then

        Else

            KeyAscii = oProcGrales.SoloNumeros(KeyAscii, True)
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End If

    End Sub

#End Region

#Region "COMPORTAMIENTO DE MEGABOX"

    Private Sub dgvFacturas_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFacturas.RowEnter
        RenglonF = e.RowIndex
        ColumnaF = e.ColumnIndex
    End Sub

    ''' <summary>
    ''' Keeps the two tab controls and the output option in step. Tab 0 forces the credit note
    ''' option and tab 1 forces the cash voucher option; GroupBox7 is disabled either way.
    ''' </summary>
    Private Sub tabTipoDeProceso_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabTipoDeProceso.SelectedIndexChanged
        Dim Indice As Integer = tabTipoDeProceso.SelectedIndex
        Dim PaginaSeleccionada As TabPage = tabTipoDeProceso.SelectedTab

        Select Case Indice
            Case 0  'Facturas
                tabProductos.SelectTab(Indice)
                GroupBox7.Enabled = False
                rbtnGenerarNDC.Checked = True
                rbtnGenerarVDC.Checked = False
                TipoDeProceso = tc1_Facturas

            Case 1 ' Nota o ticket
                tabProductos.SelectTab(Indice)
                GroupBox7.Enabled = False
                rbtnGenerarVDC.Checked = True
                rbtnGenerarNDC.Checked = False
                TipoDeProceso = tc1_NotaOTicket

        End Select
    End Sub

#End Region

#Region "SUBRUTINAS DE PROCESO"

    ''' <summary>
    ''' Returns the trimmed customer name, or Nothing when the customer does not exist. The caller
    ''' converts Nothing to an empty text and treats it as not registered.
    ''' </summary>
    Private Function BuscarNombreDelCliente(ByVal NumeroDeCliente As Long) As Object
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim Nombre As Object = Nothing

        rs = oMantClientes.ConsultaDatosClientes(pBaseDeDatos, pServidor, NumeroDeCliente)
        If rs.HasRows Then
            rs.Read()
            Nombre = rs("Nombre").ToString.Trim
        End If
        rs.Close()

        Return Nombre

    End Function

    ''' <summary>
    ''' Saves the note header from the form fields, then one detail per row of dgvFacturasS when
    ''' TipoDeProceso is tc1_Facturas. Returns the new note number, or 0 when the header save did
    ''' not report OK.
    ''' </summary>
    Private Function GrabarRegistro() As Integer

        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim Llave As Object = Nothing
        Dim Resultado As Integer = 0

        ' The date and time of now are passed as "yyyy-MM-dd" and "HH:mm:ss" text. The total is
        ' read from txtTotalNDC, which holds the sum of the selected rows.
        rs = oMantNDC.GrabarDatosNotaDeCredito(pBaseDeDatos,
                                       pServidor,
                                       CType(txtNotaDeCredito.Text, Integer),
                                       txtDescripcion.Text,
                                       DBNull.Value,
                                       DBNull.Value,
                                       DBNull.Value,
                                       CType(txtCliente.Text, Integer),
                                       Format(Now, "yyyy-MM-dd"),
                                       Format(Now, "HH:mm:ss"),
                                       CType(txtTotalNDC.Text, Decimal),
                                       0)

        ' The first row of the reader must carry Resultado and Llave. On "OK", Llave replaces
        ' txtNotaDeCredito, and the detail calls below and the later generation and application
        ' steps read the number from there.
        If rs.HasRows Then
            rs.Read()
            If rs("Resultado") = "OK" Then
                txtNotaDeCredito.Text = CType(rs("Llave"), String)
                rs.Close()

                If TipoDeProceso = tc1_Facturas Then

                    For Indice As Integer = 0 To dgvFacturasS.Rows.Count - 1
                        Dim IAlmacen As Object = DBNull.Value
                        Dim ICaja As Object = DBNull.Value
                        Dim IOperacion As Object = DBNull.Value
                        Dim ISecuencia As Object = DBNull.Value
                        Dim IProducto As Object = DBNull.Value
                        Dim IDescripcion As Object = DBNull.Value
                        Dim IPrecioUnitario As Object = DBNull.Value
                        Dim ICantidad As Object = DBNull.Value
                        Dim ICantidadDeProductoDevuelto As Object = DBNull.Value
                        Dim IImporteDeDevolucion As Object = DBNull.Value
                        Dim Participación As Decimal = 0
                        Dim IFormaDePago As Object = DBNull.Value
                        Dim IUnidadDeMedidaSAT As Object = DBNull.Value
                        Dim IUnidadDeMedida As Object = DBNull.Value
                        Dim IIVA As Object = DBNull.Value
                        Dim ITieneRetencion As Object = DBNull.Value
                        Dim IUUID As Object = DBNull.Value
                        ' Line text built from each selected row. For example, a row of 25.000000
                        ' percent gives " 25.000000% del saldo de los CFDI con folios " followed
                        ' by the row UUID and a trailing space.
                        Dim Descripcion As String = " " & dgvFacturasS(gfs_Porcentaje, Indice).Value.ToString.Trim & "% del saldo de los CFDI con folios " & dgvFacturasS(gfs_UUID, Indice).Value.ToString.Trim & " "

                        IAlmacen = dgvFacturasS(gfs_Almacen, Indice).Value
                        ICaja = dgvFacturasS(gfs_Caja, Indice).Value
                        IOperacion = dgvFacturasS(gfs_Operacion, Indice).Value
                        ' The sequence is the grid row index, so details are numbered from 0.
                        ISecuencia = Indice
                        IProducto = 1
                        IDescripcion = Nothing
                        IPrecioUnitario = Nothing
                        ICantidad = Descripcion
                        ICantidadDeProductoDevuelto = dgvFacturasS(gfs_Importe, Indice).Value
                        IImporteDeDevolucion = dgvFacturasS(gfs_Importe, Indice).Value
                        IFormaDePago = dgvFacturasS(gfs_FormaDePago, Indice).Value
                        ' Fixed unit codes and tax values are sent for every detail line.
                        IUnidadDeMedidaSAT = "84111506"
                        IUnidadDeMedida = "ACT"
                        IIVA = 0
                        ITieneRetencion = "02"
                        IUUID = dgvFacturasS(gfs_UUID, Indice).Value
                        ' The percentage cell holds formatted text, and it is converted to Decimal
                        ' here by implicit conversion.
                        Participación = dgvFacturasS(gfs_Porcentaje, Indice).Value

                        rs = oMantNDC.GrabarDetalleNotaDeCredito(pBaseDeDatos,
                                                       pServidor,
                                                       CType(txtNotaDeCredito.Text, Integer),
                                                       Indice,
                                                       IAlmacen,
                                                       ICaja,
                                                       IOperacion,
                                                       ISecuencia,
                                                       IProducto,
                                                       IDescripcion,
                                                       IPrecioUnitario,
                                                       ICantidad,
                                                       ICantidadDeProductoDevuelto,
                                                       IImporteDeDevolucion,
                                                       IFormaDePago,
                                                       IUnidadDeMedidaSAT,
                                                       IUnidadDeMedida,
                                                       IIVA,
                                                       ITieneRetencion,
                                                       IUUID,
                                                       Participación)
                        If rs.HasRows Then
                            rs.Read()
                            ' A NOK result shows a message and the loop goes on with the next row.
                            ' The header stays saved, and the note number is still returned.
                            If rs("Resultado") = "NOK" Then
                                MsgBox("Error al registrar el detalle de la nota de credito. Linea numero: " & ISecuencia & " " & IPrecioUnitario & " " & ICantidad & ". Notifique a su administrador de sistema")
                                rs.Close()
                            Else
                                rs.Close()

                                If Llave = 0 Then

                                End If
                            End If
                        End If

                    Next

                ElseIf TipoDeProceso = tc1_NotaOTicket Then

                End If
                ' The returned number is the key read back into txtNotaDeCredito.
                Resultado = CType(txtNotaDeCredito.Text, Integer)
            Else
                ' A header result other than OK leaves Resultado at 0, so btnAceptar_Click shows
                ' nothing further.
                rs.Close()
            End If
        End If
        Return Resultado

    End Function

    ''' <summary>
    ''' Returns 0 when every check passes. Otherwise it returns the code of the failed check: 1 for
    ''' no customer, 2 for a zero total, 3 for a zero typed value, 4 when the two amounts differ and
    ''' 5 for a row with no participation. Each failure shows its own message.
    ''' </summary>
    Private Function ValidarInformacion() As Integer
        Dim Resultado As Integer = 0


        If IsNumeric(txtCliente.Text) Then
            If CType(txtCliente.Text, Double) = 0 Then
                Resultado = 1
                MsgBox("No ha especificado el cliente beneficiario de esta nota", MsgBoxStyle.Critical, "CLIENTE NO ESPECIFICADO")
            End If
        Else
            Resultado = 1
            MsgBox("No ha especificado el cliente beneficiario de esta nota", MsgBoxStyle.Critical, "CLIENTE NO ESPECIFICADO")
        End If

        ' Each later check runs only if the earlier ones passed, so only the first of checks 1 to
        ' 4 that fails is reported.
        If Resultado = 0 Then
            If IsNumeric(txtTotalNDC.Text) Then
                If CType(txtTotalNDC.Text, Double) = 0 Then
                    Resultado = 2
                    MsgBox("No puede generar una nota de credito en ceros", MsgBoxStyle.Critical, "NOTA DE CREDITO EN CERO")
                End If
            Else
                Resultado = 2
                MsgBox("No puede generar una nota de credito en ceros", MsgBoxStyle.Critical, "NOTA DE CREDITO EN CERO")
            End If
        End If

        If Resultado = 0 Then
            If IsNumeric(txtValorNdeC.Text) Then
                If CType(txtValorNdeC.Text, Double) = 0 Then
                    Resultado = 3
                    MsgBox("Especifique el valor de la nota de credito.", MsgBoxStyle.Critical, "VALOR DE LA NOTA DE CREDITO EN CERO")
                End If
            Else
                Resultado = 3
                MsgBox("Especifique el valor de la nota de credito.", MsgBoxStyle.Critical, "VALOR DE LA NOTA DE CREDITO EN CERO")
            End If
        End If

        If Resultado = 0 Then
            ' Both texts are parsed as Decimal, so "1,500.00" and "1500" count as equal. A total
            ' of 500.00 against a typed 450.00 gives code 4.
            If CType(txtTotalNDC.Text, Decimal) <> CType(txtValorNdeC.Text, Decimal) Then
                Resultado = 4
                MsgBox("No coincide el valor de la nota de credito con el total de importes de la nota de credito", MsgBoxStyle.Critical, "NOTA DE CREDITO VALORES DIFERENTES")
            End If
        End If

        ' This loop runs even after an earlier failure and can replace that code with 5. A row
        ' whose amount was never edited still holds participation "0", so it fails here.
        For Total As Integer = 0 To dgvFacturasS.Rows.Count - 1
            If IsNumeric(dgvFacturasS(gfs_Porcentaje, Total).Value) Then
                If dgvFacturasS(gfs_Porcentaje, Total).Value = 0 Then
                    Resultado = 5
                    MsgBox("Confirmar valor de participacion de la factura [" & Total & "] con valor de [" & dgvFacturasS(gfs_ImporteOriginal, Total).Value & "] ", MsgBoxStyle.Critical,
                           "VALOR DE PARTICIPACION DE LA FACTURA")
                    Exit For
                End If
            Else
                Resultado = 5
                MsgBox("Confirmar valor de participacion de la factura [" & Total & "] con valor de [" & dgvFacturasS(gfs_ImporteOriginal, Total).Value & "] ", MsgBoxStyle.Critical,
                       "VALOR DE PARTICIPACION DE LA FACTURA")
                Exit For
            End If
        Next

        Return Resultado

    End Function

#End Region

#Region "SUBRUTINAS DE PAGINACION"

    ''' <summary>
    ''' Loads the first page, 50 invoices per page, for the pAlmacen warehouse and the customer in
    ''' txtCliente. A non-numeric customer is sent as 0.
    ''' </summary>
    Private Sub btnInicioClick()

        Dim dsFacturas As New DataSet

        Dim TamañoDePagina As Integer = 50
        Dim Pagina As Integer = 1
        Dim Paginas As Integer = 0
        Dim Cliente As Integer = 0

        '-- Esta parte a un comprobante NC-3.3, relacionado del mismo Emisor y Receptor
        If IsNumeric(txtCliente.Text) Then
            Cliente = CType(txtCliente.Text, Integer)
        End If

        dsFacturas = oFacturacion.DSFacturasPorEmisorYReceptorPoPP(pBaseDeDatos, pServidor, TamañoDePagina, Pagina, Paginas, pAlmacen, Cliente)

        ' The grid is emptied before the result is checked, so an empty result leaves the grid
        ' empty and the page boxes as they were.
        dgvFacturas.DataSource = Nothing
        dgvFacturas.Rows.Clear()

        ' The page boxes are updated and the grid is filled only when the UUIDs table exists and
        ' has rows.
        If dsFacturas.Tables.Contains("UUIDs") Then
            If dsFacturas.Tables("UUIDs").Rows.Count > 0 Then
                tbPagina.Text = CType(Pagina, String)
                tbPaginas.Text = CType(Paginas, String)
                LlenaGridDeFacturas(dsFacturas)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the page before the one in tbPagina, with the same query as btnInicioClick.
    ''' </summary>
    Private Sub btnAtrasClick()

        Dim dsFacturas As New DataSet

        Dim TamañoDePagina As Integer = 50
        Dim Pagina As Integer = 1
        Dim Paginas As Integer = 0
        Dim Cliente As Integer = 0

        '-- Esta parte a un comprobante NC-3.3, relacionado del mismo Emisor y Receptor
        If IsNumeric(txtCliente.Text) Then
            Cliente = CType(txtCliente.Text, Integer)
        End If

        If IsNumeric(tbPagina.Text) Then
            Pagina = CType(tbPagina.Text, Integer)
        End If
        ' Page 3 goes to 2, but page 1 stays 1, because a page below 1 is never requested.
        If Pagina > 1 Then Pagina = Pagina - 1

        dsFacturas = oFacturacion.DSFacturasPorEmisorYReceptorPoPP(pBaseDeDatos, pServidor, TamañoDePagina, Pagina, Paginas, pAlmacen, Cliente)

        dgvFacturas.DataSource = Nothing
        dgvFacturas.Rows.Clear()

        If dsFacturas.Tables.Contains("UUIDs") Then
            If dsFacturas.Tables("UUIDs").Rows.Count > 0 Then
                tbPagina.Text = CType(Pagina, String)
                tbPaginas.Text = CType(Paginas, String)
                LlenaGridDeFacturas(dsFacturas)
                dgvFacturas.AutoResizeColumns()
                dgvFacturas.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the page after the one in tbPagina, limited by the page count in tbPaginas.
    ''' </summary>
    Private Sub btnAdelanteClick()
        Dim dsFacturas As New DataSet

        Dim TamañoDePagina As Integer = 50
        Dim Pagina As Integer = 1
        Dim Paginas As Integer = 0
        Dim Cliente As Integer = 0

        '-- Esta parte a un comprobante NC-3.3, relacionado del mismo Emisor y Receptor
        If IsNumeric(txtCliente.Text) Then
            Cliente = CType(txtCliente.Text, Integer)
        End If
        If IsNumeric(tbPagina.Text) Then
            Pagina = CType(tbPagina.Text, Integer)
        End If
        If IsNumeric(tbPaginas.Text) Then
            Paginas = CType(tbPaginas.Text, Integer)
        End If
        ' On page 4 of 4 the next page would be 5, so it is held at 4. When tbPaginas is 0 or not
        ' numeric, the page requested becomes 0.
        Pagina = Pagina + 1
        If Pagina > Paginas Then Pagina = Paginas

        dsFacturas = oFacturacion.DSFacturasPorEmisorYReceptorPoPP(pBaseDeDatos, pServidor, TamañoDePagina, Pagina, Paginas, pAlmacen, Cliente)

        dgvFacturas.DataSource = Nothing
        dgvFacturas.Rows.Clear()

        If dsFacturas.Tables.Contains("UUIDs") Then
            If dsFacturas.Tables("UUIDs").Rows.Count > 0 Then
                tbPagina.Text = CType(Pagina, String)
                tbPaginas.Text = CType(Paginas, String)
                LlenaGridDeFacturas(dsFacturas)

                dgvFacturas.AutoResizeColumns()
                dgvFacturas.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the last page, taken from tbPaginas.
    ''' </summary>
    Private Sub btnFinalClick()
        Dim dsFacturas As New DataSet

        Dim TamañoDePagina As Integer = 50
        Dim Pagina As Integer = 1
        Dim Paginas As Integer = 0
        Dim Cliente As Integer = 0

        '-- Esta parte a un comprobante NC-3.3, relacionado del mismo Emisor y Receptor
        If IsNumeric(txtCliente.Text) Then
            Cliente = CType(txtCliente.Text, Integer)
        End If

        If IsNumeric(tbPagina.Text) Then
            Pagina = CType(tbPagina.Text, Integer)
        End If
        If IsNumeric(tbPaginas.Text) Then
            Paginas = CType(tbPaginas.Text, Integer)
        End If

        ' With no known page count, the page number is left as tbPagina holds it, or 1 if that is
        ' not numeric.
        If Paginas > 0 Then Pagina = Paginas

        dsFacturas = oFacturacion.DSFacturasPorEmisorYReceptorPoPP(pBaseDeDatos, pServidor, TamañoDePagina, Pagina, Paginas, pAlmacen, Cliente)

        dgvFacturas.DataSource = Nothing
        dgvFacturas.Rows.Clear()

        If dsFacturas.Tables.Contains("UUIDs") Then
            If dsFacturas.Tables("UUIDs").Rows.Count > 0 Then
                tbPagina.Text = CType(Pagina, String)
                tbPaginas.Text = CType(Paginas, String)
                LlenaGridDeFacturas(dsFacturas)

                dgvFacturas.AutoResizeColumns()
                dgvFacturas.Enabled = True
            End If
        End If

    End Sub

#End Region

#Region "SUBRUTINAS GENERALES"
    ''' <summary>
    ''' Puts the controls in add mode. Header fields open for entry, while both invoice grids stay
    ''' disabled until ProcesaNombreDeClientePorKeyPress finds the customer and enables them.
    ''' </summary>
    Private Sub ControlesAgrega()
        If PermitirSeleccionarAlmacen Then
            cboAlmacenes.Enabled = True
        Else
            cboAlmacenes.Enabled = False
        End If

        txtNotaDeCredito.Enabled = False
        btnBuscarNDC.Enabled = False
        txtDescripcion.Enabled = True
        txtCliente.Enabled = True
        btnBuscarCliente.Enabled = True
        txtNombre.Enabled = False
        txtValorNdeC.Enabled = True

        tabTipoDeProceso.SelectTab(tc1_Facturas)
        gbPaginar.Enabled = False
        dgvFacturas.Enabled = False

        tabProductos.SelectTab(tc2_Facturas)
        dgvFacturasS.Enabled = False

        txtCondiciones.Enabled = True
        ' The credit note option is preselected to match the invoices tab just selected above.
        rbtnGenerarNDC.Checked = True

        btnImprimir.Enabled = False
        btnNuevo.Enabled = False

        btnAceptar.Enabled = True
        btnAceptar.Visible = True

        btnBorrar.Enabled = False
        btnBorrar.Visible = False

        btnCancelar.Enabled = True

        txtDescripcion.Focus()

    End Sub

    ''' <summary>
    ''' Puts the controls in view mode after a note is loaded. Entry fields are locked and printing
    ''' is enabled, and Nuevo stays disabled until Cancelar returns to wait mode.
    ''' </summary>
    Private Sub ControlesEnOperacion()

        If PermitirSeleccionarAlmacen Then
            cboAlmacenes.Enabled = True
        Else
            cboAlmacenes.Enabled = False
        End If

        txtNotaDeCredito.Enabled = True
        btnBuscarNDC.Enabled = True
        txtDescripcion.Enabled = False
        txtCliente.Enabled = False
        btnBuscarCliente.Enabled = False
        txtNombre.Enabled = False
        txtValorNdeC.Enabled = False


        tabTipoDeProceso.SelectTab(tc1_Facturas)
        gbPaginar.Enabled = False
        dgvFacturas.Enabled = False

        tabProductos.SelectTab(tc2_Facturas)
        dgvFacturasS.Enabled = False

        txtCondiciones.Enabled = False

        btnImprimir.Enabled = True
        btnNuevo.Enabled = False
        btnNuevo.Visible = True
        btnAceptar.Enabled = False

        btnBorrar.Enabled = False
        btnBorrar.Visible = False

        btnCancelar.Enabled = True
    End Sub

    ''' <summary>
    ''' Wait mode. Clears the header fields and the total and locks editing, leaving the note number
    ''' field and Nuevo and Aceptar available. The grid rows are not removed here.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        If PermitirSeleccionarAlmacen Then
            cboAlmacenes.Enabled = True
        Else
            cboAlmacenes.Enabled = False
        End If

        txtNotaDeCredito.Enabled = True
        ' Assigning the number 0 puts the text "0" in the field, and the customer field below gets
        ' the same value.
        txtNotaDeCredito.Text = 0
        btnBuscarNDC.Enabled = True

        txtDescripcion.Enabled = False
        txtDescripcion.Text = ""

        txtCliente.Enabled = False
        txtCliente.Text = 0
        btnBuscarCliente.Enabled = False

        txtNombre.Enabled = False
        txtNombre.Text = ""

        txtValorNdeC.Enabled = False
        txtValorNdeC.Text = ""

        tabTipoDeProceso.SelectTab(tc1_Facturas)
        gbPaginar.Enabled = False
        dgvFacturas.Enabled = False

        tabProductos.SelectTab(tc2_Facturas)
        dgvFacturasS.Enabled = False

        gbTotalDeDevolucion.Enabled = False
        InhabilitarHabilitarTotalDeLaDevolucion(False)
        LimpiarCamposTotalDeLaDevolucion()

        txtCondiciones.Text = ""
        txtCondiciones.Enabled = False

        btnImprimir.Enabled = False
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the name of the pAlmacen warehouse into AlmacenPoliticas. AlmacenPoliticas stays
    ''' unchanged when the warehouse is not found.
    ''' </summary>
    Private Sub ConsultaDatosAlmacen()
        Dim rs As SqlClient.SqlDataReader = Nothing
        rs = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
        If rs.HasRows Then
            rs.Read()
            AlmacenPoliticas = CType(rs("Nombre"), String)
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Reads the "Permitir seleccionar almacen" setting from the first row of the general settings.
    ''' The field stays False when there are no rows.
    ''' </summary>
    Private Sub ConsultaDatosGenerales()
        Dim rs As SqlClient.SqlDataReader = Nothing
        rs = oMantGenerales.ConsultaDatosGenerales(pBaseDeDatos, pServidor)
        If rs.HasRows Then
            rs.Read()
            PermitirSeleccionarAlmacen = CType(rs("Permitir seleccionar almacen"), Boolean)
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Builds the electronic document for the note in txtNotaDeCredito. NotaDeCredito is ByRef, so
    ''' setting it to 0 after a hard error tells btnAceptar_Click not to report a number. Versions
    ''' other than "4.0" return at once and leave the number unchanged.
    ''' </summary>
    Private Sub GenerarNotaDeCredito(ByRef NotaDeCredito As Int64)
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim codigoError As String = ""
        Dim mensajeError As String = ""
        Dim strInnerError As String = ""
        Dim ver As String = ""
        Dim xMalFormado As String = Nothing
        Dim xBienFormado As String = Nothing
        Dim xSello As String = Nothing
        Dim xCadenaOriginal As String = Nothing


        Select Case pVersionFactura
            Case "3.2"
                Exit Sub
            Case "3.3"
                Exit Sub
            Case "4.0"
                Dim xTimbrado As Boolean = False
                Dim xMandarPorElServidor As Boolean = False

                oNotaDeCredito40 = New clsFactura.clsNotaDeCredito40
                ' Generation fills the x strings with the document texts, seal and original
                ' string, and sets codigoError and mensajeError. "E" and the demo and addenda
                ' settings are passed in.
                oNotaDeCredito40.GenerarCFDI_NDC4_0(pServidor, pBaseDeDatos, pAlmacen, pCaja, CType(txtNotaDeCredito.Text, Integer), "E", VersionDeDemostracion, Addenda,
                                               xMalFormado, xBienFormado, xSello, xCadenaOriginal, xTimbrado, xMandarPorElServidor,
                                               False, codigoError, mensajeError, strInnerError, ver)
                ' A blank code means success. "WARNING" only shows the message. Any other code
                ' shows the error and reverses the saved note, and the steps below are skipped
                ' because they require a blank code or WARNING.
                If codigoError.Trim > "" Then
                    If codigoError = "WARNING" Then
                        MsgBox("Mensaje de advertencia: [" & mensajeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
                    Else
                        MsgBox("Codigo de error: [" & codigoError.Trim & "]. Mensaje de error: [" & mensajeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
                        oNotaDeCredito40.ReversarNotaDeCredito40(pBaseDeDatos, pServidor, CType(txtNotaDeCredito.Text.Trim, Integer))
                        NotaDeCredito = 0
                    End If
                End If

                ' When the customer needs an addenda and generation did not fail, a notice is
                ' shown.
                If Addenda > "" Then
                    If codigoError.Trim = "" Or codigoError.Trim = "WARNING" Then
                        Dim AvanceDeAddenda As Integer = 0

                        MsgBox("El cliente requiere el llenado de una Addenda para su facturacion. Se mostrará la ventana correspondiente.", MsgBoxStyle.Information, "ADDENDA REQUERIDA")
                        Select Case Addenda
                            Case "1"

                            Case "2"

                        End Select
                    End If
                End If

                ' After success or a warning, the generated pieces are sent with an empty payment
                ' method and an empty account number.
                If codigoError.Trim = "" Or codigoError.Trim = "WARNING" Then
                    Dim MetodoDePago As String = ""
                    Dim NumeroDeCuenta As String = ""
                    EnviarNDCAlServidor(pBaseDeDatos, pServidor, CType(txtNotaDeCredito.Text, Integer), xMalFormado, xBienFormado, xSello, xCadenaOriginal, MetodoDePago, NumeroDeCuenta)

                End If

            Case Else
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Public entry point. Call it after setting the connection properties. The combo must be
    ''' filled and the settings read first, because ControlesInicioOperacion uses
    ''' PermitirSeleccionarAlmacen and the combo text is then set to AlmacenPoliticas.
    ''' </summary>
    Public Sub InicializarControl()
        LlenarComboAlmacenes()
        ConsultaDatosGenerales()
        ConsultaDatosAlmacen()
        ControlesInicioOperacion()

        If PermitirSeleccionarAlmacen Then
            cboAlmacenes.Enabled = True
        Else
            cboAlmacenes.Text = AlmacenPoliticas
            cboAlmacenes.Enabled = False
        End If

        ProcesoDeOperacion = EnEspera
    End Sub

    ''' <summary>
    ''' Enables or disables paging and both invoice grids together.
    ''' ProcesaNombreDeClientePorKeyPress enables them only when the first page returned rows.
    ''' </summary>
    Private Sub InhabilitaHabilitaGBFactura(ByVal Habilitar As Boolean)
        gbPaginar.Enabled = Habilitar
        dgvFacturas.Enabled = Habilitar
        dgvFacturasS.Enabled = Habilitar
    End Sub
    Private Sub InhabilitarHabilitarTotalDeLaDevolucion(ByVal Habilitar As Boolean)
        txtTotalNDC.Enabled = Habilitar
    End Sub

    ''' <summary>
    ''' Prints the note whose number is in txtNotaDeCredito for the pAlmacen warehouse, using a new
    ''' print object for each call.
    ''' </summary>
    Private Sub ImprimirNotaDeCredito(ByVal Reimpresion As Boolean)
        Dim xCodigoError As String = ""
        Dim xMensajeError As String = ""

        oImpNDC = New clsImprimirNotaDeCredito.clsImprimirNotaDeCredito
        oImpNDC.ImprimirNotaDeCredito(pServidor, pBaseDeDatos, pAlmacen, CType(txtNotaDeCredito.Text, Integer), "", CType("0", Integer))
        If xCodigoError.Trim > "" Then
            If xCodigoError = "WARNING" Then
                MsgBox("Mensaje de advertencia: [" & xMensajeError & "]", MsgBoxStyle.OkOnly, "ADVERTENCIA")
            Else
                MsgBox("Codigo de error: [" & xCodigoError.Trim & "]. Mensaje de error: [" & xMensajeError & "]", MsgBoxStyle.OkOnly, "ERROR AL GENERAR FACTURA ELECTRONICA")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties both invoice grids, including any selected rows.
    ''' </summary>
    Private Sub LimpiarCamposGBFactura()
        dgvFacturas.DataSource = Nothing
        dgvFacturas.Rows.Clear()

        dgvFacturasS.DataSource = Nothing
        dgvFacturasS.Rows.Clear()
    End Sub

    Private Sub LimpiarCamposTotalDeLaDevolucion()
        txtTotalNDC.Text = "0.00"
    End Sub

    ''' <summary>
    ''' Each combo item is the warehouse name and its number joined by ";". The combo is cleared and
    ''' refilled only when the query returns rows; otherwise the existing items stay.
    ''' </summary>
    Private Sub LlenarComboAlmacenes()
        Dim rs As SqlClient.SqlDataReader = Nothing

        rs = oMantAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)
        If rs.HasRows Then
            cboAlmacenes.HoldFields()
            cboAlmacenes.ClearItems()
            Do While rs.Read
                cboAlmacenes.AddItem(CType(rs("Nombre").ToString.Trim & ";" & rs("Almacen"), String))
            Loop
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Appends one row to dgvFacturasS in gfs_ column order. Its participation starts at 0 and it
    ''' ends with the text "Quitar". The grid is hidden and disabled while the row is added.
    ''' </summary>
    Private Sub LlenaGridDeFacturasSeleccionadas(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Int64, ByVal Secuencia As Integer, ByVal Importe As Decimal, ByVal ImporteOriginal As Decimal, ByVal FormaDePago As String, ByVal UUID As String)

        Dim Participación As Decimal = 0

        dgvFacturasS.Visible = False
        dgvFacturasS.Enabled = False

        Dim RenglonDeFactura() As String = {CType(Almacen, String),
                                            CType(Caja, String),
                                            CType(Operacion, String),
                                            CType(Importe, String),
                                            CType(ImporteOriginal, String),
                                            CType(Participación, String),
                                            FormaDePago,
                                            UUID,
                                            "Quitar"
                                           }

        dgvFacturasS.Rows.Add(RenglonDeFactura)
        dgvFacturasS.AutoResizeColumns()
        dgvFacturasS.Enabled = True
        dgvFacturasS.Visible = True

    End Sub

    ''' <summary>
    ''' Refills dgvFacturas from the UUIDs table in gf_ column order. Null fields become "0", an
    ''' empty text or False, the total is formatted as money, and each row ends with "Agregar" and
    ''' "False".
    ''' </summary>
    Private Sub LlenaGridDeFacturas(ByVal dsFacturas As DataSet)

        Dim RenglonDeFactura() As String
        Dim Contador As Integer = 0
        Dim dr As DataRow

        With dgvFacturas
            .DataSource = Nothing
            .Rows.Clear()
            .AutoResizeColumns()
        End With

        For Each dr In dsFacturas.Tables("UUIDs").Rows
            RenglonDeFactura = New String() {CType(IIf(IsDBNull(dr("Almacen")), "0", dr("Almacen")), String),
                                             CType(IIf(IsDBNull(dr("Caja")), "0", dr("Caja")), String),
                                             CType(IIf(IsDBNull(dr("Operacion")), "0", dr("Operacion")), String),
                                             CType(IIf(IsDBNull(dr("Cancelada")), False, dr("Cancelada")), String),
                                             CType(IIf(IsDBNull(dr("Version")), "", dr("Version")), String),
                                             CType(IIf(IsDBNull(dr("Serie")), "", dr("Serie")), String),
                                             CType(IIf(IsDBNull(dr("Folio")), 0, dr("Folio")), String),
                                             CType(IIf(IsDBNull(dr("Fecha")), "", dr("Fecha")), String),
                                             CType(IIf(IsDBNull(dr("formaDePago")), "", dr("formaDePago")), String),
                                             CType(IIf(IsDBNull(dr("Total")), Format(0, "###,###,###,##0.00"), Format(dr("Total"), "###,###,###,##0.00")), String),
                                             CType(IIf(IsDBNull(dr("Receptor_numero")), 0, dr("Receptor_numero")), String),
                                             CType(IIf(IsDBNull(dr("Receptor_rfc")), "", dr("Receptor_rfc")), String),
                                             CType(IIf(IsDBNull(dr("Receptor_nombre")), "", dr("Receptor_nombre")), String),
                                             CType(IIf(IsDBNull(dr("Complemento_version")), "", dr("Complemento_version")), String),
                                             CType(IIf(IsDBNull(dr("Complemento_UUID")), 0, dr("Complemento_UUID")), String),
                                             "Agregar",
                                             CType(False, String)
                                           }

            dgvFacturas.Rows.Add(RenglonDeFactura)
            ' An invoice already in dgvFacturasS, added before paging away, comes back marked as
            ' selected, as the Agregar click left it.
            For Each FilaS As DataGridViewRow In dgvFacturasS.Rows
                If CType(FilaS.Cells.Item(gfs_UUID).Value, String).ToUpper = RenglonDeFactura(gf_CUUID).ToUpper Then
                    dgvFacturas(gf_Agregar, dgvFacturas.Rows.Count - 1).Value = ""
                    dgvFacturas(gf_Seleccionada, dgvFacturas.Rows.Count - 1).Value = True
                End If
            Next
            ' Lets the window repaint while up to 50 rows are added.
            Application.DoEvents()
        Next

        dgvFacturas.AutoResizeColumns()
        dgvFacturas.Enabled = True
        dgvFacturas.Visible = True

        ' Focus moves to the typed note value once the page is shown.
        txtValorNdeC.Focus()

    End Sub

    ''' <summary>
    ''' Returns the customer number and name from the first row through the ByRef arguments, with
    ''' empty texts when there are no rows. The reader is closed here only in the case with rows.
    ''' </summary>
    Private Sub MueveDatosDelClienteAPantalla(ByVal rsVenta As SqlClient.SqlDataReader, ByRef NumeroDeCliente As Object, ByRef NombreDeCliente As Object)

        NumeroDeCliente = ""
        NombreDeCliente = ""

        If rsVenta.HasRows Then
            rsVenta.Read()
            NumeroDeCliente = IIf(IsDBNull(rsVenta("Cliente")), "", rsVenta("Cliente").ToString.Trim)
            NombreDeCliente = IIf(IsDBNull(rsVenta("Nombre")), "", rsVenta("Nombre").ToString.Trim)

            rsVenta.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows the header of a loaded note: description, customer and total value. The invoice grids
    ''' are emptied and disabled, so a loaded note shows only these fields.
    ''' </summary>
    Private Sub MoverDatosRsAFormulario(ByVal rsNDC As SqlClient.SqlDataReader)
        Dim i As Integer = 0

        rsNDC.Read()

        txtDescripcion.Text = Trim(CType(rsNDC("Descripcion"), String))
        txtCliente.Text = Trim(CType(rsNDC("Cliente"), String))

        InhabilitaHabilitaGBFactura(False)
        LimpiarCamposGBFactura()

        ' The stored value is shown with thousands separators, so 1500 appears as 1,500.00.
        txtTotalNDC.Text = Format(rsNDC("Valor"), "###,###,##0.00")


    End Sub

    ''' <summary>
    ''' For "C", replaces the typed customer's name with the one stored in the database, then loads
    ''' the first invoice page and enables the invoice area only if that page has rows. An unknown
    ''' customer shows a message and returns focus to txtCliente.
    ''' </summary>
    Private Sub ProcesaNombreDeClientePorKeyPress(ByVal Proceso As String)
        Dim TieneEstado As Integer = 0
        Dim CFDIsRelacionados As Integer = 0
        Dim UUIDsRelacionados() As String = Nothing
        Dim Contador As Integer = 0

        Dim NumeroDeCliente As Integer = 0

        If IsNumeric(txtCliente.Text) Then
            NumeroDeCliente = CType(txtCliente.Text, Integer)
        End If

        If NumeroDeCliente > 0 Then

            Select Case Proceso
                Case "C"

                    txtNombre.Text = ""
                    If IsNumeric(txtCliente.Text) Then
                        If CType(txtCliente.Text, Double) > 0 Then
                            txtNombre.Text = CType(BuscarNombreDelCliente(CType(txtCliente.Text, Long)), String)
                            If Len(txtNombre.Text.Trim) = 0 Then
                                MsgBox("No se encuentra registrado el numero de cliente. Verifique", MsgBoxStyle.Critical, "CLIENTE NO REGISTRADO")
                                txtCliente.Focus()
                            Else

                                btnInicioClick()

                                If dgvFacturas.Rows.Count > 0 Then
                                    InhabilitaHabilitaGBFactura(True)
                                Else
                                    InhabilitaHabilitaGBFactura(False)
                                End If
                            End If
                        Else
                            ' A customer number that is not above zero is reset to 0.
                            txtCliente.Text = 0
                        End If
                    Else
                        txtCliente.Text = 0
                    End If

                Case Else

            End Select

        Else

            ' Shown when txtCliente is empty, not numeric or 0.
            MsgBox("No ha especificado un numero de cliente sobre el cual generar la Nota de Credito")

        End If


    End Sub

    ''' <summary>
    ''' Sums the gfsImporte cells that read as numbers and writes the sum as money text, so 1,000.00
    ''' and 250.50 give 1,250.50. It runs after every add, edit or removal, because
    ''' ValidarInformacion compares this total with txtValorNdeC.
    ''' </summary>
    Private Sub SumarizarFacturasSeleccionadas()
        Dim Total As Decimal = 0
        For Each Fila As DataGridViewRow In dgvFacturasS.Rows
            If Fila IsNot Nothing Then
                If IsNumeric(Fila.Cells("gfsImporte").Value) Then
                    Total += Fila.Cells("gfsImporte").Value
                End If
            End If
        Next
        txtTotalNDC.Text = Format(Total, "###,###,###,##0.00")
    End Sub


#End Region

End Class
