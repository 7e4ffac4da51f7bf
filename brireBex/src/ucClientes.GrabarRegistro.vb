' Maintains the customer screen: it fills the address combos, reprints invoices for the customer's
' sales, validates the form and saves the customer record. Choosing a country loads state names
' into cmbEstado and their keys into ArrEstados. Choosing a state filters tMunicipios by that key
' to fill cmbMunicipio and ArrMunicipios. The save routines later read these arrays by combo
' index, so each combo and its array are filled together. Clicking the sales grid's "Reimprimir"
' column finds a configured invoicing executable and runs it with pipe-separated arguments,
' logging what it prints. GrabarRegistro inserts a customer and RegrabarRegistro updates one; each
' then stores the photo and the addendas ticked in dgvAddendas.
Imports System.IO
Imports System.Data.SqlClient
Imports clsProcGenerales
Imports System.Drawing.Printing

Partial Public Class ucClientes
    Inherits UserControl

    ''' <summary>
    ''' Rebuilds the municipality list for the chosen state. The state key is read from ArrEstados
    ''' at the combo's index, so this relies on cmbPais_SelectedIndexChanged having filled both in
    ''' step. When the municipality table is empty or no state is selected, nothing changes.
    ''' </summary>
    Private Sub cmbEstado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEstado.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        If tMunicipios.Rows.Count > 0 AndAlso cmbEstado.SelectedIndex >= 0 Then
            ' Clone copies only the schema. The matching rows are imported next so they can be
            ' read by position x, in the same order as the Select result, which is sorted by
            ' Nombre.
            Dim tMunicipiosTemporal = tMunicipios.Clone
            ' The state key is concatenated into the filter expression between single quotes.
            Dim dr() As DataRow = tMunicipios.Select("Estado = '" & ArrEstados(cmbEstado.SelectedIndex) & "'", "Nombre")
            For Each dataRow As DataRow In dr
                tMunicipiosTemporal.ImportRow(dataRow)
            Next
            Dim x As Integer = 0
            cmbMunicipio.Items.Clear()
            For Each dataRow As DataRow In dr
                ' A row with a null Municipio key is skipped, but x still advances so it keeps
                ' pointing at the row for the current pass. Kept rows grow ArrMunicipios and the
                ' combo together, so combo item i maps to ArrMunicipios(i).
                If Not IsDBNull(tMunicipiosTemporal.Rows(x).Item("Municipio")) Then
                    ' The array is resized to Items.Count before the add. For example, with 2
                    ' items it becomes indices 0..2 and slot 2 takes the new key. On the first
                    ' kept row it shrinks to one slot, dropping keys from a previously chosen
                    ' state.
                    ReDim Preserve ArrMunicipios(cmbMunicipio.Items.Count)
                    ArrMunicipios(cmbMunicipio.Items.Count) = tMunicipiosTemporal.Rows(x).Item("Municipio").ToString.Trim
                    cmbMunicipio.Items.Add(tMunicipiosTemporal.Rows(x).Item("Nombre").ToString.Trim)
                End If
                x = x + 1
            Next
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub cmbMunicipio_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Any country change clears the state and municipality combos and the colonia.
    ''' ArrPPredeterminado flags the country whose states are held in tEstados. For that country the
    ''' foreign-customer fields are disabled and the states are loaded. For any other country those
    ''' fields are enabled and the state list stays empty.
    ''' </summary>
    Private Sub cmbPais_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPais.SelectedIndexChanged
        cmbEstado.Items.Clear()
        cmbMunicipio.Items.Clear()
        txtColonia.Text = ""
        If cmbPais.SelectedIndex >= 0 Then
            If ArrPPredeterminado(cmbPais.SelectedIndex) Then
                HabilitarInformacionDeExtranjero(False)
                ' The RFC box is editable only while adding or changing a record.
                If pProcesoDeOperacion = OPERACIONES.ALTAS Or pProcesoDeOperacion = OPERACIONES.CAMBIOS Then
                    txtRFC.Enabled = True
                Else
                    txtRFC.Enabled = False
                End If
                Dim x As Integer = 0
                Dim dataRow As DataRow
                cmbEstado.Items.Clear()
                ' Like the municipality loop, x counts every row, including rows with a null key.
                ' Here ArrEstados is resized to x, the row position, and not to the combo's item
                ' count.
                For Each dataRow In tEstados.Rows
                    If Not IsDBNull(tEstados.Rows(x).Item("Estado")) Then
                        ReDim Preserve ArrEstados(x)
                        ArrEstados(x) = tEstados.Rows(x).Item("Estado").ToString.Trim
                        cmbEstado.Items.Add(tEstados.Rows(x).Item("Nombre").ToString.Trim)
                    End If
                    x = x + 1
                Next
            Else
                HabilitarInformacionDeExtranjero(True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text that is not numeric, or that is zero, resets the embedded statement control to customer
    ''' 0. A nonzero number leaves that control untouched here. IsNumeric accepts decimals, and the
    ''' assignment to Integer rounds them, so "12.7" becomes 13.
    ''' </summary>
    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
        Dim Cliente As Integer = 0
        If IsNumeric(txtCliente.Text) Then
            Cliente = txtCliente.Text
        Else
            Cliente = 0
        End If
        If Cliente = 0 Then
            UcEstadoDeCuenta1.Cliente = 0
        End If
    End Sub
    Private Sub txtCliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        Dim msgError As String = ""
        Dim Cliente As String = Nothing
        Cliente = Trim(txtCliente.Text)
    End Sub
    ''' <summary>
    ''' Fills dgvVentas with the invoiced sales of the customer typed in txtCliente. Non-numeric
    ''' text queries customer 0. The grid is cleared first, so x matches each new row's index.
    ''' </summary>
    Private Sub LlenarListaDeOperacionesNormales()
        Dim oDataReaderDatosVentas As SqlDataReader = Nothing
        Dim Cliente As Integer = 0
        Dim x As Integer = 0
        Dim Operacion As Int64 = 0
        If IsNumeric(txtCliente.Text) Then
            Cliente = txtCliente.Text
        End If
        dgvVentas.Rows.Clear()
        oDataReaderDatosVentas = oMantOpCaja.DatosVentasDiariasXClienteFacturadas(pBaseDeDatos, pServidor, Cliente, 1)
        If oDataReaderDatosVentas.HasRows Then
            ' Recorre el DataReader mientras tenga registros
            Do While oDataReaderDatosVentas.Read()
                ' The reader can return several rows for one operation. Only the first row of each
                ' run of equal Operacion values becomes a grid row, so rows for one operation must
                ' arrive consecutively. For example, operations 10, 10, 11, 10 produce three grid
                ' rows.
                If Not (oDataReaderDatosVentas("Operacion") = Operacion) Then
                    dgvVentas.Rows.Add()
                    dgvVentas(gv_Secuencia, x).Value = oDataReaderDatosVentas("Secuencia")
                    dgvVentas(gv_Almacen, x).Value = oDataReaderDatosVentas("Almacen").ToString.Trim
                    dgvVentas(gv_Caja, x).Value = oDataReaderDatosVentas("Caja").ToString.Trim
                    dgvVentas(gv_Operacion, x).Value = oDataReaderDatosVentas("Operacion").ToString.Trim
                    dgvVentas(gv_Cliente, x).Value = oDataReaderDatosVentas("Cliente").ToString.Trim
                    dgvVentas(gv_Nombre, x).Value = oDataReaderDatosVentas("Nombre").ToString.Trim
                    dgvVentas(gv_Fecha, x).Value = oDataReaderDatosVentas("Fecha de venta").ToString.Trim
                    dgvVentas(gv_Hora, x).Value = oDataReaderDatosVentas("Hora de venta").ToString.Trim
                    ' The total is formatted with a dollar sign, thousands separators and two
                    ' decimals; 1234.5 shows as "$1,234.50".
                    dgvVentas(gv_TotalDeLaVenta, x).Value = Format(oDataReaderDatosVentas("Global de importe de venta"), "$###,###,###,##0.00")
                    x = x + 1
                End If
                ' Updated after every row, whether or not it was added, so each row is compared
                ' with the row just before it.
                Operacion = oDataReaderDatosVentas("Operacion")
            Loop
        End If
        oDataReaderDatosVentas.Close()
        dgvVentas.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' Only clicks on a data cell in the column named "Reimprimir" reprint; header clicks carry
    ''' index -1 and are ignored. Almacen, Caja and Operacion are stored in the grid as trimmed text
    ''' by LlenarListaDeOperacionesNormales, and are converted back to numbers on assignment here.
    ''' </summary>
    Private Sub dgvVentas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVentas.CellClick
        Dim Almacen As Integer = 0
        Dim Caja As Integer = 0
        Dim Operacion As Int64 = 0
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            If dgvVentas.Columns(e.ColumnIndex).Name = "Reimprimir" Then
                Me.Cursor = Cursors.WaitCursor
                Almacen = dgvVentas.Item(gv_Almacen, e.RowIndex).Value
                Caja = dgvVentas.Item(gv_Caja, e.RowIndex).Value
                Operacion = dgvVentas.Item(gv_Operacion, e.RowIndex).Value
                GenerarReporteDeFactura(Almacen, Caja, Operacion)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks up the "ExeDeFacturacion" entry to find the invoicing program. A blank Ruta means the
    ''' application's startup folder; otherwise Ruta is used. The program runs only if Dir$ finds a
    ''' file with exactly the configured name. Every other path shows the same message, and nothing
    ''' is printed here. Consecutivo defaults to 0, and the grid click does not pass it.
    ''' </summary>
    Private Sub GenerarReporteDeFactura(ByVal Almacen As Integer, ByVal Caja As Integer, ByVal Operacion As Int64, Optional Consecutivo As Integer = 0)
        Dim oDataReaderExecutable As SqlDataReader = Nothing
        Dim rutaEjecutable As String = ""
        Dim rutaEjecutable_Archivo As String = ""
        Dim Parametros As String = ""
        Dim ArchivoTemporal As String = ""
        oDataReaderExecutable = oMantExecutables.DatosExecutables(pBaseDeDatos, pServidor, "ExeDeFacturacion")
        If oDataReaderExecutable.HasRows Then
            oDataReaderExecutable.Read()
            If Len(oDataReaderExecutable("Nombre del exe").ToString.Trim) > 0 Then
                If Len(oDataReaderExecutable("Ruta").ToString.Trim) = 0 Then
                    rutaEjecutable = Application.StartupPath
                ElseIf Len(oDataReaderExecutable("Ruta").ToString.Trim) > 0 Then
                    rutaEjecutable = oDataReaderExecutable("Ruta").ToString.Trim
                ElseIf Len(Trim(oDataReaderExecutable("Ruta alterna 1"))) > 0 Then
                    rutaEjecutable = oDataReaderExecutable("Ruta alterna 1").ToString.Trim
                End If
                ' Dir$ returns just the file name when the file exists and an empty string when it
                ' does not, so a missing file fails the comparison that follows.
                ArchivoTemporal = Dir$(Path.Combine(rutaEjecutable, oDataReaderExecutable("Nombre del exe").ToString.Trim), FileAttribute.Normal)
                If Not ArchivoTemporal.Trim = oDataReaderExecutable("Nombre del exe").ToString.Trim Then
                    MsgBox("No existe un modulo de facturacion personalizado. Si lo requiere, solicitelo a SYRALOR." & vbCrLf & vbCrLf & "Se imprimirá una nota por defecto.", MsgBoxStyle.Critical, "MODULO DE FACTURACION")
                Else
                    rutaEjecutable_Archivo = Path.Combine(rutaEjecutable, oDataReaderExecutable("Nombre del exe").ToString.Trim)
                    ' The arguments form one string in a fixed order, separated by pipes. For
                    ' example, Almacen 1, Caja 2, Operacion 345 and Consecutivo 0 give
                    ' "1|2|345|0|" followed by the server, a pipe and the database name.
                    Parametros = Almacen & "|"
                    Parametros = Parametros & Caja & "|"
                    Parametros = Parametros & Operacion & "|"
                    Parametros = Parametros & Consecutivo & "|"
                    Parametros = Parametros & pServidor & "|"
                    Parametros = Parametros & pBaseDeDatos
                    EjecutarShell(Almacen, Caja, Operacion, rutaEjecutable_Archivo, Parametros)
                End If
            Else
                MsgBox("No existe un modulo de facturacion personalizado. Si lo requiere, solicitelo a SYRALOR." & vbCrLf & vbCrLf & "Se imprimirá una nota por defecto.", MsgBoxStyle.Critical, "MODULO DE FACTURACION")
            End If
        Else
            MsgBox("No existe un modulo de facturacion personalizado. Si lo requiere, solicitelo a SYRALOR." & vbCrLf & vbCrLf & "Se imprimirá una nota por defecto.", MsgBoxStyle.Critical, "MODULO DE FACTURACION")
        End If
        ' The reader is closed on every branch, because none of them returns early.
        oDataReaderExecutable.Close()
    End Sub
    ''' <summary>
    ''' Runs the file with no window and waits for it by reading its output to the end. Standard
    ''' error is read asynchronously while standard output is read synchronously, so neither pipe
    ''' can fill up and stall the child while the other is drained. The exit code is not examined,
    ''' and the function always returns 0.
    ''' </summary>
    Private Function EjecutarShell(ByVal Almacen As Integer, ByVal Caja As Integer,
                                   ByVal Operacion As Int64,
                                   ByVal Archivo As String,
                                   Optional Argumentos As String = "") As Integer
        Dim resultado As Integer = 0
        Dim psi As ProcessStartInfo = New ProcessStartInfo(Archivo, Argumentos)
        Dim proc As Process = New Process()

        psi.UseShellExecute = False
        psi.CreateNoWindow = True
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True

        proc.StartInfo = psi
        proc.Start()
        Dim output_reader As System.IO.StreamReader = proc.StandardOutput
        Dim error_reader As System.IO.StreamReader = proc.StandardError

        Dim errTask As System.Threading.Tasks.Task(Of String) = error_reader.ReadToEndAsync()
        Dim outString As String = output_reader.ReadToEnd()
        ' Result blocks until the child has closed its error stream.
        Dim errString As String = errTask.Result
        proc.Close()

        ' Non-empty output goes to a log file under RutaArchivoUtilerias named from almacen, caja
        ' and operation, such as "logShellOut_1_2_345". The error log name has no underscore after
        ' its prefix, as in "logShellErr1_2_345". Both use the shared objStreamWriter, opened and
        ' closed around each write.
        If Len(outString.Trim) > 0 Then
            oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RutaArchivoUtilerias & "logShellOut_" & Almacen.ToString.Trim & "_" & Caja.ToString.Trim & "_" & Operacion.ToString.Trim)
            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, outString)
            oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        End If
        If Len(errString.Trim) > 0 Then
            oProcGenerales.AbrirArchivoDeTextoEscritura(objStreamWriter, RutaArchivoUtilerias & "logShellErr" & Almacen.ToString.Trim & "_" & Caja.ToString.Trim & "_" & Operacion.ToString.Trim)
            oProcGenerales.EscribirLineaDeTexto(objStreamWriter, errString)
            oProcGenerales.CerrarArchivoDeTextoEscritura(objStreamWriter)
        End If

        Return resultado
    End Function
    ''' <summary>
    ''' Inserts a new customer from the form's fields. When the insert returns a row, the new number
    ''' is shown, then the ticked addendas and the photo are stored, and 0 is returned.
    ''' </summary>
    Private Function GrabarRegistro() As Integer
        Dim Resultado As Integer = 0
        Dim Activo As Integer = 1
        Dim drDataReader As SqlDataReader = Nothing
        Dim xEmpresa As Object = Nothing
        Dim xInvitadoPor As Object = Nothing
        Dim xPais As Object = Nothing
        Dim xEstado As Object = Nothing
        Dim xMunicipio As Object = Nothing

        ' The company key is taken by combo index only when the combo shows text; blank text
        ' becomes DBNull.
        If Len(cmbEmpresa.Text.Trim) > 0 Then
            xEmpresa = ArrEmpresa(cmbEmpresa.SelectedIndex)
        Else
            xEmpresa = DBNull.Value
        End If
        If Len(txtInvitadoPor.Text.Trim) > 0 Then
            ' The inviting customer is sent only when its number is positive; "0" or a negative
            ' value becomes DBNull. Text that is not a number makes CDbl throw.
            If CDbl(txtInvitadoPor.Text) > 0 Then
                xInvitadoPor = txtInvitadoPor.Text
            Else
                xInvitadoPor = DBNull.Value
            End If
        Else
            xInvitadoPor = DBNull.Value
        End If
        ' An unselected country, state or municipality is passed as Nothing, not as DBNull.
        If Not cmbPais.SelectedIndex < 0 Then
            xPais = ArrPaises(cmbPais.SelectedIndex)
        End If
        If Not cmbEstado.SelectedIndex < 0 Then
            xEstado = ArrEstados(cmbEstado.SelectedIndex)
        End If
        If Not cmbMunicipio.SelectedIndex < 0 Then
            xMunicipio = ArrMunicipios(cmbMunicipio.SelectedIndex)
        End If

        ' The arguments are positional and must follow GrabarCliente's parameter order. The two
        ' empty strings fill the slots between colonia and municipality. The active flag is the
        ' inverse of the cancelled checkbox, and today's date goes as a yyyy-MM-dd string.
        drDataReader = oMantClientes.GrabarCliente(pBaseDeDatos, pServidor,
                                       txtRFC.Text.Trim,
                                       txtNombre.Text.Trim,
                                       txtRegimenDeCapital.Text.Trim,
                                       xEmpresa,
                                       txtCalle.Text.Trim,
                                       txtNoExterior.Text.Trim,
                                       txtNoInterior.Text.Trim,
                                       txtColonia.Text.Trim,
                                       "", "",
                                       xMunicipio,
                                       xEstado,
                                       xPais,
                                       txtCodigoPostal.Text.Trim,
                                       txtTelefono.Text.Trim,
                                       txtMovil.Text.Trim,
                                       txtEMail1.Text.Trim,
                                       txtEMail2.Text.Trim,
                                       txtLimiteDeCredito.Text.Trim,
                                       txtListaSeleccionada.Text.Trim,
                                       Not chkRegistroCancelado.Checked,
                                       txtPuntosAcumulados.Text,
                                       chkHost.Checked,
                                       chkInvitado.Checked,
                                       xInvitadoPor,
                                       chkPDF.Checked,
                                       chkXML.Checked,
                                       IIf(cbFacturarModoPrueba.Checked, 1, 0),
                                       txtNoIdTrib.Text.Trim(),
                                       txtRfcEmisorCtaOrd.Text.Trim(),
                                       txtNomBancoOrdExt.Text.Trim(),
                                       txtRegimenFiscal.Text.Trim(),
                                       txtRegimen.Text.Trim(),
                                       pNombreDeUsuario.Trim,
                                       Format(Now, "yyyy-MM-dd"))
        If drDataReader.HasRows Then
            drDataReader.Read()
            ' The new number is written into txtCliente first, because the addenda and photo calls
            ' that follow take the customer key from that box.
            txtCliente.Text = drDataReader("Cliente")
            MsgBox("El registro se grabo con el numero " & txtCliente.Text, MsgBoxStyle.Information, "REGISTRO GRABADO")
            drDataReader.Close()

            ' Column 0 of dgvAddendas holds the tick and column 1 the addenda id; only ticked rows
            ' are stored. A "NOK" result shows a message and the loop goes on with the next row.
            For I As Integer = 0 To dgvAddendas.Rows.Count - 1
                If dgvAddendas.Item(0, I).Value = True Then
                    drDataReader = oMantPEMCL.AgregarAddendaPorCliente(pBaseDeDatos, pServidor, dgvAddendas.Item(1, I).Value, txtCliente.Text)
                    If drDataReader.HasRows Then
                        drDataReader.Read()
                        If drDataReader("Resultado") = "NOK" Then
                            MsgBox("Ocurrio un error al registrar la addenda [" & dgvAddendas.Item(1, I).Value & "] para el cliente", MsgBoxStyle.Critical, "ERROR AL GRABAR ADDENDA POR CLIENTE")
                        End If
                    End If
                    drDataReader.Close()
                End If
            Next
            ' The picture box image is converted to bytes and saved with a ".jpg" extension. A
            ' failure is reported but does not change the return value.
            drDataReader = oMantClientes.RegrabarFotografia(pBaseDeDatos, pServidor, txtCliente.Text.Trim, oProcGenerales.Image2Bytes(pbFotografia), ".jpg")
            If drDataReader.HasRows Then
                drDataReader.Read()
                If drDataReader("Resultado") = "OK" Then
                Else
                    MsgBox("Ocurrio un error al actualizar la imagen", MsgBoxStyle.Critical, "ERROR AL GRABAR IMAGEN")
                End If
            Else
                MsgBox("Ocurrio un error al actualizar la imagen", MsgBoxStyle.Critical, "ERROR AL GRABAR IMAGEN")
            End If
            drDataReader.Close()
        Else
            Resultado = drDataReader("Resultado")
            drDataReader.Close()
        End If
        Return Resultado
    End Function
    ''' <summary>
    ''' Updates an existing customer. Returns 0 when the server answers "OK", and 0 with no message
    ''' when it returns no rows. The photo and addendas are rewritten only after an "OK".
    ''' </summary>
    Private Function RegrabarRegistro() As Integer
        Dim Resultado As Integer = 0
        Dim Activo As Integer = 1
        Dim drDataReader As SqlDataReader = Nothing
        Dim xEmpresa As Object = Nothing
        Dim xPais As Object = Nothing
        Dim xEstado As Object = Nothing
        Dim xMunicipio As Object = Nothing
        Dim xInvitadoPor As Object = Nothing

        ' IIf returns a Boolean that is stored into an Integer, so an active customer is sent as
        ' -1 and a cancelled one as 0.
        Activo = IIf(chkRegistroCancelado.Checked = False, True, False)
        If Len(cmbEmpresa.Text.Trim) > 0 Then
            xEmpresa = ArrEmpresa(cmbEmpresa.SelectedIndex)
        Else
            xEmpresa = DBNull.Value
        End If
        If Not cmbPais.SelectedIndex < 0 Then
            xPais = ArrPaises(cmbPais.SelectedIndex)
        End If
        If Not cmbEstado.SelectedIndex < 0 Then
            xEstado = ArrEstados(cmbEstado.SelectedIndex)
        End If
        If Not cmbMunicipio.SelectedIndex < 0 Then
            xMunicipio = ArrMunicipios(cmbMunicipio.SelectedIndex)
        End If
        ' Unlike the insert, most text fields are sent untrimmed. The inviting customer is sent as
        ' raw text, not converted to DBNull.
        drDataReader = oMantClientes.RegrabarDatosCliente(pBaseDeDatos, pServidor,
                                                          txtCliente.Text,
                                                          txtRFC.Text,
                                                          txtNombre.Text,
                                                          xEmpresa,
                                                          txtCalle.Text,
                                                          txtNoExterior.Text,
                                                          txtNoInterior.Text,
                                                          txtColonia.Text,
                                                          "", "",
                                                          xMunicipio,
                                                          xEstado,
                                                          xPais,
                                                          txtCodigoPostal.Text,
                                                          txtTelefono.Text,
                                                          txtMovil.Text,
                                                          txtEMail1.Text,
                                                          txtEMail2.Text,
                                                          txtLimiteDeCredito.Text,
                                                          txtListaSeleccionada.Text,
                                                          Activo,
                                                          txtPuntosAcumulados.Text,
                                                          chkHost.Checked,
                                                          chkInvitado.Checked,
                                                          txtInvitadoPor.Text,
                                                          chkPDF.Checked,
                                                          chkXML.Checked,
                                                          IIf(cbFacturarModoPrueba.Checked, 1, 0),
                                                          txtNoIdTrib.Text.Trim(),
                                                          txtRfcEmisorCtaOrd.Text.Trim(),
                                                          txtNomBancoOrdExt.Text.Trim(),
                                                          txtRegimenFiscal.Text.Trim(),
                                                          txtRegimen.Text.Trim(),
                                                          pNombreDeUsuario.Trim,
                                                          Format(Now, "yyyy-MM-dd"))
        If drDataReader.HasRows Then
            drDataReader.Read()
            If drDataReader("Resultado") = "OK" Then
                drDataReader.Close()
                drDataReader = oMantClientes.RegrabarFotografia(pBaseDeDatos, pServidor, txtCliente.Text.Trim, oProcGenerales.Image2Bytes(pbFotografia), ".jpg")
                If drDataReader.HasRows Then
                    drDataReader.Read()
                    If drDataReader("Resultado") = "OK" Then
                    Else
                        MsgBox("Ocurrio un error al actualizar la imagen", MsgBoxStyle.Critical, "ERROR AL GRABAR IMAGEN")
                    End If
                Else
                    MsgBox("Ocurrio un error al actualizar la imagen", MsgBoxStyle.Critical, "ERROR AL GRABAR IMAGEN")
                End If
                drDataReader.Close()
                Resultado = 0

                ' The addendas are replaced as a whole: all are deleted, then the ticked rows are
                ' added again. If the delete does not answer "OK", none are re-added. Here the
                ' customer key comes from column 3 of the grid, not from txtCliente.
                drDataReader = oMantPEMCL.EliminarAddendasPorCliente(pBaseDeDatos, pServidor, txtCliente.Text.Trim)
                If drDataReader.HasRows Then
                    drDataReader.Read()
                    If drDataReader("Resultado") = "OK" Then
                        drDataReader.Close()
                        For I As Integer = 0 To dgvAddendas.Rows.Count - 1
                            If dgvAddendas.Item(0, I).Value = True Then
                                drDataReader = oMantPEMCL.AgregarAddendaPorCliente(pBaseDeDatos, pServidor, dgvAddendas.Item(1, I).Value, dgvAddendas.Item(3, I).Value)
                                If drDataReader.HasRows Then
                                    drDataReader.Read()
                                    If drDataReader("Resultado") = "NOK" Then
                                        MsgBox("Ocurrio un error al registrar la addenda [" & dgvAddendas.Item(1, I).Value & "] para el cliente", MsgBoxStyle.Critical, "ERROR AL GRABAR ADDENDA POR CLIENTE")
                                    End If
                                End If
                                drDataReader.Close()
                            End If
                        Next
                    End If
                End If
                drDataReader.Close()
            Else
                ' "NOK": the customer no longer exists (deleted meanwhile); the screen stays in edit mode.
                MsgBox("El registro no existe.", vbExclamation, "REGISTRO NO ENCONTRADO")
                Resultado = 1
                drDataReader.Close()
            End If
        End If
        Return Resultado
    End Function
    ''' <summary>
    ''' Returns False at the first failed check and shows a message. RFC problems also move focus to
    ''' the RFC box. The RFC is checked only when it is not blank. Codes 1 to 4 are format errors
    ''' and 5 means another customer owns the RFC. Outside ALTAS, a 5 is cleared to 0, so a
    ''' duplicate RFC blocks only new customers. Codes 0 and 6 pass.
    ''' </summary>
    Private Function ValidarInformacionIntroducida() As Boolean
        Dim resultado As Boolean = True
        Dim Validado As Integer
        Dim Cliente As Integer = 0
        If Not Len(Trim(txtRFC.Text)) = 0 Then
            Validado = ValidarFormatoDeRFC(txtRFC.Text, Cliente)
            Select Case Validado
                Case 1
                    MsgBox("El formato del RFC es XXXX-999999-XXX" & vbCrLf & vbCrLf & "Separado por guiones", MsgBoxStyle.Exclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                Case 2
                    MsgBox("Solo existe un separador en el RFC", MsgBoxStyle.Exclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                Case 3
                    MsgBox("Debe existir un guion separador entre las iniciales y la fecha del RFC", MsgBoxStyle.Exclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                Case 4
                    MsgBox("Debe existir un guion separador entre la fecha y la homoclave del RFC", MsgBoxStyle.Exclamation, "FORMATO INCORRECTO XXXX-999999-XXX")
                Case 5
                    If pProcesoDeOperacion = OPERACIONES.ALTAS Then
                        MsgBox("El cliente ya se encuentra registrado con el numero: " & Cliente, MsgBoxStyle.Exclamation, "CLIENTE YA REGISTRADO")
                    Else
                        Validado = 0
                    End If
            End Select
            If Validado > 0 And Validado < 6 Then
                txtRFC.Focus()
                resultado = False
                Exit Function
            Else
                resultado = True
            End If
        End If
        ' An RFC of 12 characters once hyphens are removed, such as "ABC-123456-XY9", is treated
        ' as a company. A blank capital regime then gets a warning only; validation continues.
        If Len(Replace(txtRFC.Text, "-", "")) = 12 Then
            If txtRegimenDeCapital.Text.Trim.Length = 0 Then
                MsgBox("Esta ingresando un RFC de PERSONA MORAL por lo general llevan especificado un REGIMEN DE CAPITAL [S.A. DE C.V.], [S. DE R.L.], etc. Si no es el caso puede continuar.", MsgBoxStyle.Exclamation, "OBSERVACION EN EL REGIMEN DE CAPITAL")
            End If
        End If
        ' Customer number and name are required whatever else is filled.
        If Len(txtCliente.Text) = 0 Then
            MsgBox("Debe especificar un número de cliente", MsgBoxStyle.Exclamation, "NUMERO DE CLIENTE")
            resultado = False
            Exit Function
        End If
        If Len(txtNombre.Text) = 0 Then
            MsgBox("Debe especificar un nombre para el cliente", MsgBoxStyle.Exclamation, "NOMBRE DE CLIENTE")
            resultado = False
            Exit Function
        End If
        ' Both regime fields are required only when an RFC was given, and both checks show the
        ' same message.
        If txtRegimenFiscal.Text.Trim.Length = 0 Then
            If Not Len(Trim(txtRFC.Text)) = 0 Then
                MsgBox("Debe el Regimen Fiscal del cliente", MsgBoxStyle.Exclamation, "REGIMEN FISCAL")
                resultado = False
                Exit Function
            End If
        End If
        If txtRegimen.Text.Trim.Length = 0 Then
            If Not Len(Trim(txtRFC.Text)) = 0 Then
                MsgBox("Debe el Regimen Fiscal del cliente", MsgBoxStyle.Exclamation, "REGIMEN FISCAL")
                resultado = False
                Exit Function
            End If
        End If
        If cmbPais.SelectedIndex >= 0 AndAlso Not ArrPPredeterminado(cmbPais.SelectedIndex) Then
        End If
        Return resultado
    End Function
    ''' <summary>
    ''' Checks only where hyphens are, using the first hyphen from InStr and the last from InStrRev.
    ''' No hyphen gives 1 and a single hyphen gives 2. With two or more hyphens, segment lengths are
    ''' not checked, so "AB-1-C" passes the format step. The RFC is then looked up with hyphens
    ''' removed: 6 means not found, and 5 means it belongs to another customer, whose number is
    ''' returned through NumeroDeCliente.
    ''' </summary>
    Private Function ValidarFormatoDeRFC(ByVal RFC As String,
                                         ByRef NumeroDeCliente As Integer) As Integer
        Dim Resultado As Integer = 0
        Dim MensajeDeError As String = ""
        Dim drDataReader As SqlDataReader
        Dim PosicionInicial As Integer
        Dim PosicionFinal As Integer
        PosicionInicial = InStr(1, RFC, "-")
        PosicionFinal = InStrRev(RFC, "-")
        If PosicionInicial = 0 And PosicionFinal = 0 Then
            Resultado = 1
        Else
            If PosicionInicial = PosicionFinal Then
                Resultado = 2
            Else
                If PosicionInicial = 0 Then
                    Resultado = 3
                Else
                    If PosicionFinal = 0 Then
                        Resultado = 4
                    Else
                        NumeroDeCliente = 0
                        If Not Len(Trim(RFC)) = 0 Then
                            drDataReader = oMantClientes.ClientePorRFC(pBaseDeDatos, pServidor, Replace(RFC, "-", ""))
                            If drDataReader.HasRows Then
                                drDataReader.Read()
                                ' While adding, any existing match counts as a duplicate.
                                If pProcesoDeOperacion = OPERACIONES.ALTAS Then
                                    Resultado = 5
                                    NumeroDeCliente = drDataReader("Cliente")
                                Else
                                    ' While editing, a match on the customer being edited is not a
                                    ' duplicate, so Resultado stays 0.
                                    If CInt(drDataReader("Cliente")) = CInt(txtCliente.Text) Then
                                    Else
                                        Resultado = 5
                                        NumeroDeCliente = drDataReader("Cliente")
                                    End If
                                End If
                            Else
                                Resultado = 6
                            End If
                            drDataReader.Close()
                        End If
                    End If
                End If

            End If
        End If
        Return Resultado
    End Function
End Class
