' Holds the working state of the quoting control and the helpers it uses while lines are captured.
' These helpers write computed prices into a grid row, save the chosen client on the stored quote,
' fetch product data from a web service, show a product photo, and run an external program while
' logging its output. The price helpers write to the row indexed by cNumeroDeRenglon, so that
' index must point at the target row before MuevePreciosAlGrid runs. The public p-prefixed fields
' carry the server, database, credentials, warehouse and option settings that the lookups and
' saves read, so they need values before any of those calls. The grid's add and remove handlers
' keep the shown row count in step with the grid.
Imports System.Diagnostics.Process
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Printing


Partial Public Class ucCotizador
    Inherits System.Windows.Forms.UserControl

    Dim ClienteCargado As Boolean = False
    Dim VendedorCargado As Boolean = False
    Dim PMActivo As Boolean = False
    Dim PMDescripcion As String = ""
    Dim PMRenglon As Integer = 0

    Dim cNumeroDeRenglon As Integer = 0
    Dim cNumeroDeRegistro As Integer = 0

    Dim cNumeroDeSerie As String = ""
    ''' <summary>
    ''' Each of these holds 501 slots (indices 0 to 500), and each slot is meant for a
    ''' two-dimensional Object array; a slot stays Nothing until it is assigned.
    ''' </summary>
    Dim cDetImpRet(500)(,) As Object
    Dim cDetImpTra(500)(,) As Object
    Dim cValorSignificativo As Integer = 0
    Dim cListaDePrecios As Integer = 0
    Dim cTipoDeMoneda As String = ""

    Dim Programa As String = "C"

    Dim ElementoCombo As Integer = 0
    Dim ImprimirTicket As Integer = 0

    Dim PersonaFoM As String = ""

    Dim RFCCliente As Object = Nothing
    Dim ClaveRegimenFiscal As Object = 0
    Dim RegimenFiscal As String = ""
    Dim usoCFDIxCliente As String = ""

    Dim Addenda As String = ""

    Dim RegistraDirecto As Boolean = False

    ''' <summary>
    ''' Sent as the warehouse argument of the web service product lookup.
    ''' </summary>
    Public pAlmacen As Integer = 0
    Public pServidor As String = ""
    Public pBaseDeDatos As String = ""
    Public pNombreDeUsuario As String = ""
    Public pManejaSistemaDePuntos As Boolean = False
    Public pImprimirHojaOTicket As String = "T"
    Public pUsuario As String = ""
    Public pPassword As String = ""
    ''' <summary>
    ''' Picks the web service proxy: True uses TWSsyralor, False uses WSsyralor.
    ''' </summary>
    Public pWSLocal As Boolean = False
    Public pPrefijo As String = ""
    Public pRutaDeReportes As String = ""
    Public pVigenciaDeCotizacionesEnDias As Integer = 0
    Public pTicket5880 As Boolean = False
    Public pClienteGenerico As Integer = 0
    Public pIVAEnTodosLosProductos As Boolean = False

    Public Delegate Sub txtTotalAPagarChangeEventHandler()

    ''' <summary>
    ''' Writes one line's pricing figures into dgvCaja at row cNumeroDeRenglon, with one helper per
    ''' column. The arguments reach their columns by name, so a caller that swaps two positional
    ''' arguments of the same type puts values in the wrong columns without any error.
    ''' </summary>
    Private Sub MuevePreciosAlGrid(ByVal PrecioPorUnidad As Decimal, ByVal ImpRetPU As Decimal, ByVal ImpTraPU As Decimal, ByVal PrecioPorUnidadSI As Decimal, ByVal TotalGlobalSI As Decimal, _
                                   ByVal TotalGlobal As Decimal, ByVal Descuento As Decimal, ByVal ImporteDescontado As Decimal, ByVal ImpuestosRetenidos As Decimal, _
                                   ByVal ImpuestosTrasladados As Decimal, ByVal AportacionExcenta As Decimal, ByVal ValorSignificativo As Integer, ByVal ListaDePrecios As Integer, _
                                   ByVal ValorEnPuntos As Decimal)

        Call MuevePrecioPorUnidadAlGrid(PrecioPorUnidad, cNumeroDeRenglon, dgvCaja, cPrecioPorUnidad)
        Call MueveImpRetAlGrid(ImpRetPU, cNumeroDeRenglon, dgvCaja, cImpRetPU)
        Call MueveImpTraAlGrid(ImpTraPU, cNumeroDeRenglon, dgvCaja, cImpTraPU)
        Call MuevePrecioPorUnidadSIAlGrid(PrecioPorUnidadSI, cNumeroDeRenglon, dgvCaja, cPrecioPorUnidadSI)
        Call MueveDescuentoAlGrid(Descuento, cNumeroDeRenglon, dgvCaja, cDescuento)
        Call MueveImpuestosRetenidosAlGrid(ImpuestosRetenidos, cNumeroDeRenglon, dgvCaja, cImpuestosRetenidos)
        Call MueveImpuestosTrasladadosAlGrid(ImpuestosTrasladados, cNumeroDeRenglon, dgvCaja, cImpuestosTrasladados)
        Call MueveTotalGlobalSIAlGrid(TotalGlobalSI, cNumeroDeRenglon, dgvCaja, cTotalGlobalSI)
        Call MueveTotalGlobalAlGrid(TotalGlobal, cNumeroDeRenglon, dgvCaja, cTotalGlobal)
        Call MueveImporteDescontadoAlGrid(ImporteDescontado, cNumeroDeRenglon, dgvCaja, cImporteDescontado)
        Call MueveAportacionAlGrid(AportacionExcenta, cNumeroDeRenglon, dgvCaja, cAportacionExcenta)
        Call MueveValorEnPuntosSeleccionadoAlGrid(ValorEnPuntos, cNumeroDeRenglon, dgvCaja, cValorEnPuntos)
        Call MueveValorSiginificativoAlGrid(ValorSignificativo, cNumeroDeRenglon, dgvCaja, cValorSignificativo)
        Call MueveListaSeleccionadaAlGrid(ListaDePrecios, cNumeroDeRenglon, dgvCaja, cListaDePrecios)

    End Sub

    Private Sub MostrarElUltimoRegistroCapturado()

        ' Puts the last row at the top of the visible area, so the newest captured line is in
        ' view.
        dgvCaja.FirstDisplayedScrollingRowIndex = dgvCaja.Rows.Count - 1

    End Sub

    'SE ACTUALIZA LA INFORMACION DEL CLIENTE EN LA COTIZACION
    Private Sub ActualizarInformacionDelCliente(Optional ByVal VentaACredito As Boolean = False, Optional ByVal ImporteDeAnticipo As Decimal = 0, Optional ByVal NumeroDePagos As Integer = 0)

        Dim row As SqlClient.SqlDataReader = Nothing
        Dim Resultado As Object = Nothing
        Dim Subcliente As Object = Nothing

        If IsNumeric(txtCliente.Text) Then
            ' The text is compared with a number through late-bound conversion, so the update
            ' happens only for a numeric client above zero.
            If txtCliente.Text > 0 Then
                ' Non-empty combo text counts as a chosen subclient, which is read from
                ' ArrSubCliente at the same index as the combo selection. Otherwise Subcliente
                ' stays Nothing and is sent that way.
                If cboSubCliente.Text > "" Then
                    Subcliente = ArrSubCliente(cboSubCliente.SelectedIndex)
                End If
                ' Saves the client and subclient on the quote identified by the warehouse and
                ' quote boxes, and returns a reader over the outcome.
                row = oMantCotizaciones.RegrabarClienteDeCotizacion(pBaseDeDatos, pServidor, txtAlmacen.Text, txtCotizacion.Text, txtCliente.Text, Subcliente)
                If row.HasRows Then
                    row.Read()

                    ' Only the first returned row is checked. "NOK" stops with a message, and any
                    ' other value is accepted without feedback.
                    Resultado = row("Resultado")

                    'SI HAY ERROR, MOSTRAR AL USUARIO EL MENSAJE
                    If Resultado = "NOK" Then

                        MsgBox("Ha ocurrido un error al actualizar la informacion del cliente en la venta. Notifique al encargado de sistemas.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR CLIENTE")

                        ' Closed here because the early exit skips the Close after the If block.
                        row.Close()
                        Exit Sub

                    End If

                End If
                row.Close()
            End If
        End If

    End Sub

    'PARA ACTIVAR LA BUSQUEDA EN EL WEB SERVICE
    Private Function BuscarElProductoEspecificado(ByVal Producto As String, ByVal Cliente As Integer) As DataSet
        Dim ds As New DataSet

        ' Shows the wait cursor while the remote call runs, and restores it once the call returns.
        Cursor = Cursors.WaitCursor

        ' Both proxies take the same arguments: credentials, database, server, product, warehouse
        ' and client.
        If pWSLocal = True Then
            With New TWSsyralor.AVI5m
                ds = .DSDatosProductoVenta(pUsuario, pPassword, pBaseDeDatos, pServidor, Producto, pAlmacen, Cliente)
            End With
        Else
            With New WSsyralor.AVI5m
                ds = .DSDatosProductoVenta(pUsuario, pPassword, pBaseDeDatos, pServidor, Producto, pAlmacen, Cliente)
            End With
        End If

        Cursor = Cursors.Default

        Return ds
    End Function


    ''' <summary>
    ''' Runs a program with no window, captures its standard output and error, and writes any
    ''' non-blank text to log files in the executable's folder. The returned value is always 0.
    ''' </summary>
    Private Function EjecutarShell(ByVal Archivo As String, Optional ByVal Argumentos As String = "") As Integer

        Dim id As Integer = 0

        Dim info As New ProcessStartInfo(Archivo, Argumentos)
        Dim proc As New Process()
        ' Redirecting the streams requires UseShellExecute to be False.
        info.UseShellExecute = False
        info.CreateNoWindow = True
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True

        proc.StartInfo = info
        proc.Start()
        Dim myOutput As StreamReader = proc.StandardOutput
        Dim myError As StreamReader = proc.StandardError
        ' Error is read asynchronously while output is read synchronously. If both were read one
        ' after the other, the child could block on a full error pipe while this code waits for
        ' output to end.
        Dim TareaError As System.Threading.Tasks.Task(Of String) = myError.ReadToEndAsync()
        Dim Respuesta As String = myOutput.ReadToEnd()
        ' Blocks until the error stream has been read to its end.
        Dim MensajeError As String = TareaError.Result
        proc.Close()

        ' Whitespace-only output produces no log; non-blank output goes to logShellOut beside the
        ' executable.
        If Len(Respuesta.Trim) > 0 Then
            'SI HAY RESPUESTA, CREAR EL ARCHIVO DE LOG
            Call oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "logShellOut"))
            Call oProcGenerales.EscribirLineaDeTexto(objStreamWriter, Respuesta)
            Call oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        End If

        ' Non-blank error text goes to a separate file, logShellErr.
        If Len(MensajeError.Trim) > 0 Then
            'SI HAY ERROR, CREAR EL ARCHIVO DE LOG
            Call oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "logShellErr"))
            Call oProcGenerales.EscribirLineaDeTexto(objStreamWriter, MensajeError)
            Call oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        End If

        Return id
    End Function

    ''' <summary>
    ''' Loads the product's stored photo into the picture box and clears it first, so a product with
    ''' no row or no photo shows blank rather than the previous product's picture.
    ''' </summary>
    Private Sub MuestraLaFotografiaDelProducto(ByVal Producto As String)
        Dim row As SqlClient.SqlDataReader
        pbFotografiaProducto.Image = Nothing
        row = oMantProductos.ObtenerFotografia(pBaseDeDatos, pServidor, Producto)

        If row.HasRows Then
            row.Read()
            If Not IsDBNull(row("Fotografia")) Then
                ' The stored bytes are turned into an Image by Bytes2Image.
                pbFotografiaProducto.Image = IIf(IsDBNull(row("Fotografia")), Nothing, oProcGenerales.Bytes2Image(row("Fotografia")))
            Else
                pbFotografiaProducto.Image = Nothing
            End If
        End If
        row.Close()

    End Sub

    '------------------------------------------------------------------------------------------------
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtProcesoDeCaptura.Text = PorCaptura.Producto

    End Sub

    Private Sub dgvCaja_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvCaja.RowsAdded
        ' The format adds group separators and always shows at least one digit, so 1234 rows shows
        ' "1,234" and an empty grid shows "0".
        txtRenglones.Text = Format(dgvCaja.Rows.Count, "###,###,###,##0")
    End Sub

    Private Sub dgvCaja_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgvCaja.RowsRemoved
        ' Recounts after removals, so deleting lines updates the shown total as adding them does.
        txtRenglones.Text = Format(dgvCaja.Rows.Count, "###,###,###,##0")
    End Sub
End Class
