' Shared procedures for the sales and quotation capture screens: they open lookup, stock, price,
' client-registration and converter dialogs, load client and salesperson data into the caller's
' controls, and drive the per-product capture steps. A product flows from
' ArmaEstructuraParaMostrarPrecioDeVenta, which uses TrabajarPrecios to compute price, discount
' and tax figures and returns one column per offered price, to KeyPressEnCboPrecio. On Enter,
' KeyPressEnCboPrecio copies the chosen column into grid cells and the caller's c* variables
' through the Mueve* helpers, adds it to the running totals and saves it with RegistrarProducto.
' ObtenerLosValoresGuardadosYRestarlos takes a grid row back out of those totals. The module keeps
' no state of its own; everything lives in the controls and ByRef variables the forms pass in, so
' the grid column numbers and ArrPrecios rows used here must match between writers and readers.
Imports System.Windows.Forms
Imports clsBuscar

Module mdlProcesosGenerales
    ''' <summary>
    ''' Maps the capture step held in the step text box to the prompt shown above the capture area.
    ''' Only step 0, product code entry, sets Habilitar to True; every other value sets it False.
    ''' Steps 1, 2, 3, 5 and 6 each have their own prompt, while 4 or any other number leaves
    ''' TextoDeRespuesta as the caller passed it. The string is compared with numbers, so VB
    ''' converts it numerically: "02" matches step 2, and the value must be numeric for the
    ''' comparison to succeed.
    ''' </summary>
    Public Sub TextoCambiadoEnTxtProcesoDeCaptura(ByVal ProcesoDeCaptura As String, _
                                                  ByRef TextoDeRespuesta As String, _
                                                  ByRef Habilitar As Boolean)

        If ProcesoDeCaptura = 0 Then
            TextoDeRespuesta = "INSERTE EL CODIGO DEL PRODUCTO" : Habilitar = True

        Else
            Habilitar = False
            If ProcesoDeCaptura = 1 Then
                TextoDeRespuesta = "INSERTE LA DESCRIPCION DEL PRODUCTO"
            ElseIf ProcesoDeCaptura = 2 Then
                TextoDeRespuesta = "INSERTE LA CANTIDAD DE PRODUCTO"
            ElseIf ProcesoDeCaptura = 3 Then
                TextoDeRespuesta = "INSERTE O SELECCIONE EL PRECIO POR UNIDAD"
            ElseIf ProcesoDeCaptura = 5 Then
                TextoDeRespuesta = "INSERTE O MODIFIQUE EL CODIGO DEL PRODUCTO"
            ElseIf ProcesoDeCaptura = 6 Then
                TextoDeRespuesta = "ESPECIFIQUE EL PRECIO DEL PRODUCTO"
            End If
        End If
    End Sub
    ''' <summary>
    ''' The argument is ByRef, so when a caller passes a control's Text property, VB writes the
    ''' empty string back into that property after the call returns.
    ''' </summary>
    Public Sub LimpiarInformacionDeCotizacion(ByRef FechaDeCotizacion As String)
        FechaDeCotizacion = ""

    End Sub
    ''' <summary>
    ''' Callers pass TextBox.Text properties here. VB copies a ByRef argument that is a property
    ''' back into the property when the call returns, which is how this routine empties the client
    ''' number and name boxes on screen.
    ''' </summary>
    Public Sub LimpiarInformacionDelCliente(ByRef Cliente As String, _
                                            ByRef NombreDelCliente As String)
        Cliente = ""
        NombreDelCliente = ""

    End Sub
    ''' <summary>
    ''' Same pattern for the salesperson. The commission goes back to the numeric text "0.00" rather
    ''' than to an empty string, so IsNumeric checks such as the one in RegistrarProducto still
    ''' accept it.
    ''' </summary>
    Public Sub LimpiarInformacionDelVendedor(ByRef Vendedor As String, _
                                            ByRef PorcentajeDeComision As String, _
                                            ByRef NombreDelVendedor As String)
        Vendedor = ""
        PorcentajeDeComision = "0.00"
        NombreDelVendedor = ""

    End Sub
    ''' <summary>
    ''' Opens the stock inquiry dialog modally for the given database, server, warehouse and user.
    ''' All four values are assigned before InicializarControl, which is called last so it works
    ''' with them. Nothing is read back from the dialog.
    ''' </summary>
    Public Sub ClicEnBtnF4(ByVal BaseDeDatos As String, _
                           ByVal Servidor As String, _
                           ByVal Almacen As Integer, _
                           ByVal NombreDeUsuario As String)
        With New frmConsultarExistencias

            'Se pasa la información de las bases de datos donde se extraerá la información.
            With .UcConsExistencias1
                .BaseDeDatos = BaseDeDatos
                .Servidor = Servidor
                .Almacen = Almacen
                .NombreDeUsuario = NombreDeUsuario
                .InicializarControl()
            End With
            ' ShowDialog blocks until the user closes the dialog. A form shown this way is only
            ' hidden when closed, not disposed, so each dialog routine in this module calls
            ' Dispose itself afterwards.
            .ShowDialog()
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Asks clsProcedimientosComunes for the message tied to the current alarm text and shows it as
    ''' a warning box. The test M.Trim &gt; "" is true for any non-blank message, so a blank reply
    ''' shows nothing.
    ''' </summary>
    Public Sub ClicEnTxtAlarma(ByVal txtAlarma As TextBox)
        Dim M As String = ""
        Dim cClase As New clsProcedimientosComunes
        M = cClase.ClickEnAlarma(txtAlarma.Text)
        If M.Trim > "" Then MsgBox(M, vbExclamation, "NOTA IMPORTANTE")

    End Sub
    ''' <summary>
    ''' Lets the user pick a client in the generic search dialog and then loads that client into the
    ''' form's controls. Credit limit and available credit are zeroed first, so a cancelled search
    ''' or a failed lookup leaves both at 0. The dialog reports its choice through
    ''' UcBuscar1.NumeroDeRegistro, and only a numeric value above 0 counts as a pick. The many
    ''' ByRef parameters are outputs that BuscarInformacionDelCliente fills.
    ''' </summary>
    Public Sub ClicEnBtnBuscarCliente(ByVal pBaseDeDatos As String, _
                                      ByVal pServidor As String, _
                                      ByVal pNombreDeUsuario As String, _
                                      ByVal pManejaSistemaDePuntos As Boolean, _
                                      ByVal Formulario As IWin32Window, _
                                      ByRef LimiteDeCredito As Decimal, _
                                      ByRef Disponible As Decimal, _
                                      ByRef txtCliente As TextBox, _
                                      ByRef txtNombreDelCliente As TextBox, _
                                      ByRef RFCCliente As String, _
                                      ByRef txtAlarma As TextBox, _
                                      ByRef txtListaDePrecios As TextBox, _
                                      ByRef txtPuntosAcumulados As TextBox, _
                                      ByRef txtPuntosXVenta As TextBox, _
                                      ByRef txtPuntosXVenta1 As TextBox, _
                                      ByRef cboSubCliente As ComboBox, _
                                      ByRef ArrSubCliente() As Integer, _
                                      ByRef ttToolTip As ToolTip, _
                                      ByRef PersonaFoM As String, _
                                      ByRef usoCFDIxCliente As String, _
                                      ByRef ClaveRegimenFiscal As String, _
                                      ByVal RegimenFiscal As String)
        'Limpia las variables
        LimiteDeCredito = 0.00
        Disponible = 0.00

        'Se obtiene la información del cliente
        With New frmBuscar
            'Se pasa la información de las bases de datos donde se extraerá la información.
            With .UcBuscar1
                ' The search control reads rows from GARLERA023CLI keyed by Cliente, with Nombre
                ' as the displayed text and Fotografia as the picture field. BuscarPorTelefono is
                ' True here and False in the salesperson search.
                .BaseDeDatos = pBaseDeDatos
                .Servidor = pServidor
                .TablaOVista = "GARLERA023CLI"
                .CampoLlave = "Cliente"
                .CampoDescripcion = "Nombre"
                .CampoFotografia = "Fotografia"
                .NombreDeUsuario = pNombreDeUsuario
                .BuscarPorTelefono = True
            End With
            ' ShowDialog raises an error for a form that is already visible, so Visible is set to
            ' False first. The dialog is then shown modally over Formulario.
            .Visible = False
            .ShowDialog(Formulario)

            'Se asignan los valores a los controles
            Try
                ' A cancelled or empty search leaves NumeroDeRegistro non-numeric or at 0. In that
                ' case no control is touched apart from the credit values that were zeroed above.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtCliente.Text = .UcBuscar1.NumeroDeRegistro
                        ' The name is blanked before the lookup, so a stale name is never shown
                        ' beside the new number.
                        txtNombreDelCliente.Text = ""

                        ' Locals that receive lookup outputs this routine does not show. Nombre is
                        ' used only as tooltip text. UnidadDeCredito and msgError sit in the
                        ' argument slots where EnterEnCliente passes FacturarModoPrueba and
                        ' Addenda, so this path does not update those two caller values.
                        Dim MoratorioHasta As String = ""
                        Dim Nombre As String = ""
                        Dim UnidadDeCredito As Integer = 0
                        Dim msgError As String = ""

                        ' BuscarInformacionDelCliente returns True when the client was found. It
                        ' writes its outputs through ByRef arguments, and the control Text
                        ' properties passed here are updated when it returns.
                        If BuscarInformacionDelCliente(pBaseDeDatos, pServidor, txtCliente.Text, RFCCliente, pManejaSistemaDePuntos, LimiteDeCredito, Disponible, txtAlarma.Text, PersonaFoM, usoCFDIxCliente, UnidadDeCredito, msgError, ClaveRegimenFiscal, RegimenFiscal, txtNombreDelCliente.Text, txtListaDePrecios.Text, MoratorioHasta, Nombre, txtPuntosAcumulados.Text, txtPuntosXVenta.Text, txtPuntosXVenta1.Text) Then
                            ' On success the name box gets the full name as a tooltip that stays
                            ' for 8 seconds. BuscarInformacionSubCliente fills the sub-client
                            ' combo and ArrSubCliente, whose positions line up with the combo
                            ' items that RegistrarProducto later reads by SelectedIndex.
                            AsignaToolTipAControl(txtNombreDelCliente, Nombre, ttToolTip, 8000)
                            BuscarInformacionSubCliente(pBaseDeDatos, pServidor, cboSubCliente, ArrSubCliente)
                        Else
                            ' On failure the tooltip is emptied with a 5-second delay, and both
                            ' the client number and the name are cleared.
                            AsignaToolTipAControl(txtNombreDelCliente, "", ttToolTip, 5000)
                            LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Any exception during conversion or lookup clears only the number and name boxes.
                ' The other outputs, such as alarm, price list and points, are not reset here.
                txtCliente.Text = "" : txtNombreDelCliente.Text = ""

            End Try
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Salesperson version of the search-button flow. It searches GARLERA049VEN keyed by Vendedor
    ''' without phone search, then loads the name through BuscarInformacionDelVendedor. The
    ''' commission box is cleared only when the lookup fails; on success this routine does not write
    ''' it.
    ''' </summary>
    Public Sub ClicEnBtnBuscarVendedor(ByVal pBaseDeDatos As String, _
                                       ByVal pServidor As String, _
                                       ByVal pNombreDeUsuario As String, _
                                       ByVal Formulario As IWin32Window, _
                                       ByRef txtVendedor As TextBox, _
                                       ByRef txtNombreDelVendedor As TextBox, _
                                       ByRef txtPorcentajeDeComision As TextBox, _
                                       ByRef ttToolTip As ToolTip)

        'Se obtiene la información del Vendedor
        With New frmBuscar

            'Se pasa la información de las bases de datos donde se extraerá la información.
            With .UcBuscar1
                .BaseDeDatos = pBaseDeDatos
                .Servidor = pServidor
                .TablaOVista = "GARLERA049VEN"
                .CampoLlave = "Vendedor"
                .CampoDescripcion = "Nombre"
                .CampoFotografia = "Fotografia"
                .NombreDeUsuario = pNombreDeUsuario
                .BuscarPorTelefono = False
            End With
            .Visible = False
            .ShowDialog(Formulario)

            'Se asignan los valores a los controles
            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtVendedor.Text = .UcBuscar1.NumeroDeRegistro
                        txtNombreDelVendedor.Text = ""

                        If IsNumeric(txtVendedor.Text) Then
                            ' The name box's Text is passed ByRef, receives the salesperson's
                            ' name, and is then reused as the tooltip text.
                            If BuscarInformacionDelVendedor(pBaseDeDatos, pServidor, txtVendedor.Text, txtNombreDelVendedor.Text, "") Then
                                AsignaToolTipAControl(txtNombreDelVendedor, txtNombreDelVendedor.Text, ttToolTip, 8000)
                            Else
                                AsignaToolTipAControl(txtNombreDelVendedor, "", ttToolTip, 5000)
                                LimpiarInformacionDelVendedor(txtVendedor.Text, txtPorcentajeDeComision.Text, txtNombreDelVendedor.Text)

                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                ' An exception clears number and name but leaves the commission box as it was.
                txtVendedor.Text = "" : txtNombreDelVendedor.Text = ""

            End Try
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' AutoPopDelay belongs to the ToolTip component, not to one control. Each call therefore
    ''' changes how long every tip from that ToolTip stays visible. Callers use 8000 ms after a
    ''' successful lookup and 5000 ms when they clear the text.
    ''' </summary>
    Public Sub AsignaToolTipAControl(ByRef Objeto As Object, _
                                     ByVal Texto As String, _
                                     ByRef ttCotizacion As ToolTip, _
                                     Optional ByVal Delay As Integer = 5000)
        With ttCotizacion
            .AutoPopDelay = Delay
            .SetToolTip(Objeto, Texto)
        End With
    End Sub
    ''' <summary>
    ''' Opens the price inquiry dialog with the warehouse, connection values, user credentials and
    ''' the WSLocal flag. Nothing is read back after it closes.
    ''' </summary>
    Public Sub ConsultarPrecio(ByVal pAlmacen As Integer, _
                               ByVal pBaseDeDatos As String, _
                               ByVal pServidor As String, _
                               ByVal pUsuario As String, _
                               ByVal pPassword As String, _
                               ByVal pWSLocal As Boolean, _
                               ByVal Formulario As IWin32Window)
        With New frmConsPrecios
            With .UcConsPrecios1
                .Almacen = pAlmacen
                .BaseDeDatos = pBaseDeDatos
                .Servidor = pServidor
                .Usuario = pUsuario
                .Password = pPassword
                .WSLocal = pWSLocal
            End With
            .Visible = False
            .ShowDialog(Formulario)
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Opens the client maintenance form in add mode so a new client can be registered during a
    ''' sale. After the dialog closes, a numeric NumCliente above 0 is written into txtCliente.
    ''' EnterEnCliente then loads that client exactly as if the number had been typed, so credit,
    ''' points, sub-clients, fiscal fields and ClienteCargado are all updated by the same code.
    ''' </summary>
    Public Sub ClicEnBtnF6(ByVal pAlmacen As Integer, _
                           ByVal pServidor As String, _
                           ByVal pBaseDeDatos As String, _
                           ByVal pNombreDeUsuario As String, _
                           ByVal pManejaSistemaDePuntos As Boolean, _
                           ByVal Formulario As IWin32Window, _
                           ByRef txtCliente As TextBox, _
                           ByRef RFCCliente As String, _
                           ByRef txtAlarma As TextBox, _
                           ByRef txtNombreDelCliente As TextBox, _
                           ByRef txtListaDePrecios As TextBox, _
                           ByRef txtPuntosAcumulados As TextBox, _
                           ByRef txtPuntosXVenta As TextBox, _
                           ByRef txtPuntosXVenta1 As TextBox, _
                           ByRef LimiteDeCredito As Decimal, _
                           ByRef Disponible As Decimal, _
                           ByRef ClienteCargado As Boolean, _
                           ByRef cboSubCliente As ComboBox, _
                           ByRef ArrSubCliente() As Integer, _
                           ByRef ttToolTip As ToolTip, _
                           ByRef PersonaFoM As String, _
                           ByRef usoCFDIxCliente As String, _
                           ByRef FacturarModoPrueba As Integer, _
                           ByRef Addenda As String, _
                           ByRef ClaveRegimenFiscal As String, _
                           ByRef RegimenFiscal As String)
        'Se define una instancia del formulario que permitirá dar de alta nuevos clientes
        With New frmClientes
            'Se ocultará el formulario para que se vea un poco mas vistoso
            .Visible = False

            'Se hace que el UserControl de tipo Clientes, entre en modo de "AgregarCliente"
            With .UcClientes1
                .Almacen = pAlmacen
                .Servidor = pServidor
                .BaseDeDatos = pBaseDeDatos
                .NombreDeUsuario = pNombreDeUsuario
            End With
            .WindowState = FormWindowState.Normal
            ' Add mode is switched on after the connection values and the window state have been
            ' assigned, and just before the form is shown.
            .UcClientes1.AgregarCliente = True

            'Se muestra el formulario para capturar un nuevo cliente
            .ShowDialog(Formulario)
            If IsNumeric(.UcClientes1.NumCliente) Then
                If .UcClientes1.NumCliente > 0 Then
                    txtCliente.Text = .UcClientes1.NumCliente
                    EnterEnCliente(pBaseDeDatos, pServidor, pManejaSistemaDePuntos, txtCliente, RFCCliente, txtAlarma, txtNombreDelCliente, txtListaDePrecios, txtPuntosAcumulados, txtPuntosXVenta, txtPuntosXVenta1, LimiteDeCredito, Disponible, ClienteCargado, cboSubCliente, ArrSubCliente, ttToolTip, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, ClaveRegimenFiscal, RegimenFiscal)

                End If
            End If
            .Dispose()

        End With
    End Sub
    ''' <summary>
    ''' Loads the client whose number is in txtCliente into the caller's controls and variables.
    ''' ClienteCargado becomes True after a successful lookup and False after a failed one. A
    ''' non-numeric or non-positive number clears the number, name and tooltip but leaves
    ''' ClienteCargado unchanged. Examples: "abc" and "0" are cleared without touching the flag,
    ''' while "15" for a missing client is cleared and the flag is set False.
    ''' </summary>
    Public Sub EnterEnCliente(ByVal pBaseDeDatos As String, _
                              ByVal pServidor As String, _
                              ByVal pManejaSistemaDePuntos As Boolean, _
                              ByRef txtCliente As TextBox, _
                              ByRef RFCCliente As String, _
                              ByRef txtAlarma As TextBox, _
                              ByRef txtNombreDelCliente As TextBox, _
                              ByRef txtListaDePrecios As TextBox, _
                              ByRef txtPuntosAcumulados As TextBox, _
                              ByRef txtPuntosXVenta As TextBox, _
                              ByRef txtPuntosXVenta1 As TextBox, _
                              ByRef LimiteDeCredito As Decimal, _
                              ByRef Disponible As Decimal, _
                              ByRef ClienteCargado As Boolean, _
                              ByRef cboSubCliente As ComboBox, _
                              ByRef ArrSubCliente() As Integer, _
                              ByRef ttToolTip As ToolTip, _
                              ByRef PersonaFoM As String, _
                              ByRef usoCFDIxCliente As String, _
                              ByRef FacturarModoPrueba As Integer, _
                              ByRef Addenda As String, _
                              ByRef ClaveRegimenFiscal As String, _
                              ByRef RegimenFiscal As String)

        If IsNumeric(txtCliente.Text) Then
            ' The text is compared with 0 numerically, so "0" and "-3" both take the clearing
            ' branch.
            If txtCliente.Text > 0 Then
                Dim MoratorioHasta As String = ""
                Dim Nombre As String = ""
                ' Unlike the search-button path, this call passes the caller's FacturarModoPrueba
                ' and Addenda, so both are refreshed when a client is entered here or registered
                ' through ClicEnBtnF6.
                If BuscarInformacionDelCliente(pBaseDeDatos, pServidor, txtCliente.Text, RFCCliente, pManejaSistemaDePuntos, LimiteDeCredito, Disponible, txtAlarma.Text, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, ClaveRegimenFiscal, RegimenFiscal, txtNombreDelCliente.Text, txtListaDePrecios.Text, MoratorioHasta, Nombre, txtPuntosAcumulados.Text, txtPuntosXVenta.Text, txtPuntosXVenta1.Text) Then
                    AsignaToolTipAControl(txtNombreDelCliente, Nombre, ttToolTip, 8000)
                    BuscarInformacionSubCliente(pBaseDeDatos, pServidor, cboSubCliente, ArrSubCliente)
                    ClienteCargado = True
                Else
                    AsignaToolTipAControl(txtNombreDelCliente, "", ttToolTip, 5000)
                    LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
                    ClienteCargado = False
                End If
            Else
                AsignaToolTipAControl(txtNombreDelCliente, "", ttToolTip, 5000)
                LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
            End If
        Else
            AsignaToolTipAControl(txtNombreDelCliente, "", ttToolTip, 5000)
            LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
        End If
    End Sub
    ''' <summary>
    ''' Salesperson counterpart of EnterEnCliente, with the same three outcomes. A found
    ''' salesperson's name becomes an 8-second tooltip. A failed lookup, a non-positive number or
    ''' non-numeric text clears the number and name and resets the commission to "0.00".
    ''' </summary>
    Public Sub EnterEnVendedor(ByVal pBaseDeDatos As String, _
                               ByVal pServidor As String, _
                               ByRef txtVendedor As TextBox, _
                               ByRef txtNombreDelVendedor As TextBox, _
                               ByRef txtPorcentajeDeComision As TextBox, _
                               ByRef ttToolTip As ToolTip)
        If IsNumeric(txtVendedor.Text) Then
            If txtVendedor.Text > 0 Then
                If BuscarInformacionDelVendedor(pBaseDeDatos, pServidor, txtVendedor.Text, txtNombreDelVendedor.Text, "") Then
                    AsignaToolTipAControl(txtNombreDelVendedor, txtNombreDelVendedor.Text, ttToolTip, 8000)
                Else
                    AsignaToolTipAControl(txtNombreDelVendedor, "", ttToolTip, 5000)
                    LimpiarInformacionDelVendedor(txtVendedor.Text, txtPorcentajeDeComision.Text, txtNombreDelVendedor.Text)
                End If
            Else
                AsignaToolTipAControl(txtNombreDelVendedor, "", ttToolTip, 5000)
                LimpiarInformacionDelVendedor(txtVendedor.Text, txtPorcentajeDeComision.Text, txtNombreDelVendedor.Text)
            End If
        Else
            AsignaToolTipAControl(txtNombreDelVendedor, "", ttToolTip, 5000)
            LimpiarInformacionDelVendedor(txtVendedor.Text, txtPorcentajeDeComision.Text, txtNombreDelVendedor.Text)
        End If
    End Sub
    ''' <summary>
    ''' Opens the unit converter only while the capture step is 2, the quantity step. The
    ''' converter's result replaces the capture text only when the converter leaves "A" in txtSalir;
    ''' any other way of closing it leaves the capture unchanged.
    ''' </summary>
    Public Sub ClicEnBtnF8(ByVal txtProcesoDeCaptura As TextBox, _
                           ByRef txtCaptura As TextBox, _
                           ByVal Formulario As IWin32Window)
        If txtProcesoDeCaptura.Text = 2 Then
            Dim Conversor As New frmConvertidor

            Conversor.StartPosition = FormStartPosition.CenterScreen
            ' With TabStop off, the tab strip itself is skipped when the user tabs through the
            ' converter.
            Conversor.tcConvertidores.TabStop = False
            Conversor.ShowDialog(Formulario)
            If Conversor.txtSalir.Text = "A" Then
                txtCaptura.Text = Conversor.lblResultado.Text
            End If
            Conversor.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' ClicEnBtnIncrementa computes the new value. It is then shown with three decimals and group
    ''' separators; for example, 1234.5 becomes "1,234.500" under a culture that groups with commas.
    ''' Non-numeric text is left as it is.
    ''' </summary>
    Public Sub ClicEnBtnIncrementa1(ByRef txtCaptura As TextBox)
        If IsNumeric(txtCaptura.Text) Then
            txtCaptura.Text = Format(ClicEnBtnIncrementa(txtCaptura.Text), "###,###,###,##0.000")

        End If
    End Sub
    ''' <summary>
    ''' Decrement counterpart, with the same three-decimal format and the same handling of
    ''' non-numeric text.
    ''' </summary>
    Public Sub ClicEnBtnDisminuye1(ByRef txtCaptura As TextBox)
        If IsNumeric(txtCaptura.Text) Then
            txtCaptura.Text = Format(ClicEnBtnDisminuye(txtCaptura.Text), "###,###,###,##0.000")
        End If
    End Sub
    ''' <summary>
    ''' Opens the client information dialog for whatever text is in txtCliente, without checking it.
    ''' The dialog is hidden before ShowDialog for the same reason as the search dialogs.
    ''' </summary>
    Public Sub ClicEnTxtNombreDelCliente(ByVal pServidor As String, _
                                         ByVal pBaseDeDatos As String, _
                                         ByVal txtCliente As Windows.Forms.TextBox)
        With New frmInformacionCliente
            .Visible = False
            With .UcConsultaInformacion1
                .Servidor = pServidor
                .BaseDeDatos = pBaseDeDatos
                .Cliente = txtCliente.Text
            End With
            .ShowDialog()
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' The colours come from the shared alarm routine. Both start as the default empty Color, and
    ''' whatever that routine hands back is applied to the background and the text.
    ''' </summary>
    Public Sub TextChangedEnTxtAlarma(ByRef txtAlarma As Windows.Forms.TextBox)
        Dim cClase As New clsProcedimientosComunes
        Dim ColorDeLetra As Drawing.Color = Nothing
        Dim colorDeFondo As Drawing.Color = Nothing

        cClase.TextChangedEnAlarma(txtAlarma.Text, colorDeFondo, ColorDeLetra)
        txtAlarma.BackColor = colorDeFondo
        txtAlarma.ForeColor = ColorDeLetra
    End Sub

    ''' <summary>
    ''' Run when the capture step changes. It puts the step's prompt on the group box caption and
    ''' enables the grid only at step 0, so rows can be worked on only between products.
    ''' </summary>
    Public Sub TextChangedEnTxtProcesoDeCaptura(ByRef txtProcesoDeCaptura As Windows.Forms.TextBox, _
                                               ByRef gbCaptura As Windows.Forms.GroupBox, _
                                               ByRef dgvCaja As Windows.Forms.DataGridView)
        Dim msgRespuesta As String = ""
        Dim Habilitar As Boolean = False

        TextoCambiadoEnTxtProcesoDeCaptura(txtProcesoDeCaptura.Text, msgRespuesta, Habilitar)

        gbCaptura.Text = msgRespuesta

        dgvCaja.Enabled = Habilitar

    End Sub
    ''' <summary>
    ''' The Cancel button is enabled or disabled according to the shared routine's verdict on the
    ''' money total and the points total.
    ''' </summary>
    Public Sub TextChangedEnTxtTotalAPagar(ByVal txtTotalAPagar As Windows.Forms.TextBox, _
                                           ByVal txtTotalEnPuntos As Windows.Forms.TextBox, _
                                           ByRef btnCancelar As Windows.Forms.Button)
        Dim cClase As New clsProcedimientosComunes

        btnCancelar.Enabled = cClase.TextChangedEnTotalAPagar(txtTotalAPagar.Text, txtTotalEnPuntos.Text)

    End Sub
    ''' <summary>
    ''' The alarm box's text and background come from the shared check on the client name; an empty
    ''' message clears the alarm text.
    ''' </summary>
    Public Sub TextChangedEnTxtNombreDelCliente(ByRef txtNombreDelCliente As Windows.Forms.TextBox, _
                                                ByRef txtAlarma As Windows.Forms.TextBox)
        Dim cClase As New clsProcedimientosComunes
        Dim msgError As String = ""
        Dim ColorDeFondo As Drawing.Color

        cClase.TextChangedEnNombreDelCliente(txtNombreDelCliente.Text, msgError, ColorDeFondo)
        txtAlarma.Text = msgError
        txtAlarma.BackColor = ColorDeFondo
    End Sub
    ''' <summary>
    ''' Clears the salesperson name and sets the commission to the number 0, shown as "0", whenever
    ''' the number is non-numeric or zero. Other numbers do not load anything here; loading happens
    ''' in EnterEnVendedor or the search button.
    ''' </summary>
    Public Sub TextChangedEnTxtVendedor(ByVal txtVendedor As Windows.Forms.TextBox, _
                                        ByRef txtNombreDelVendedor As Windows.Forms.TextBox, _
                                        ByRef txtPorcentajeDeComision As Windows.Forms.TextBox)
        If Not IsNumeric(txtVendedor.Text) Then
            txtNombreDelVendedor.Text = ""
            txtPorcentajeDeComision.Text = 0
        Else
            If txtVendedor.Text = 0 Then
                txtNombreDelVendedor.Text = ""
                txtPorcentajeDeComision.Text = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marks the client as not loaded and blanks the name as soon as the number becomes non-numeric
    ''' or zero, so an edited number cannot keep an earlier client's name or loaded state. Any other
    ''' number is left for EnterEnCliente to resolve.
    ''' </summary>
    Public Sub TextChangedEnTxtCliente(ByVal txtCliente As Windows.Forms.TextBox, _
                                       ByRef txtNombreDelCliente As Windows.Forms.TextBox, _
                                       ByRef ClienteCargado As Boolean)
        If Not IsNumeric(txtCliente.Text) Then
            txtNombreDelCliente.Text = ""
            ClienteCargado = False
        Else
            If txtCliente.Text = 0 Then
                txtNombreDelCliente.Text = ""
                ClienteCargado = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds the accumulated points and the points for this sale, treating non-numeric text as 0.
    ''' For example, 120 and 15.5 give "135.5"; the sum is written as an unformatted Decimal.
    ''' </summary>
    Public Sub TextChangedEnTxtPuntosAcumulados(ByVal txtPuntosAcumulados As Windows.Forms.TextBox, _
                                                ByVal txtPuntosXVenta As Windows.Forms.TextBox, _
                                                ByRef txtTotalEnPuntos As Windows.Forms.TextBox)
        Dim puntosAcumulados As Decimal = 0.00
        Dim puntosXVenta As Decimal = 0.00

        If IsNumeric(txtPuntosAcumulados.Text) Then puntosAcumulados = txtPuntosAcumulados.Text
        If IsNumeric(txtPuntosXVenta.Text) Then puntosXVenta = txtPuntosXVenta.Text
        txtTotalEnPuntos.Text = puntosAcumulados + puntosXVenta
    End Sub
    ''' <summary>
    ''' Handles Esc and Enter on the price combo shown at the price step. Esc cancels the price
    ''' choice. Enter takes the price column ElementoCombo of ArrPrecios, which
    ''' ArmaEstructuraParaMostrarPrecioDeVenta built, into grid row cNumeroDeRenglon and the c*
    ''' capture variables. It then adds the row to the totals when it counts as money, saves it, and
    ''' returns the screen to step 0. Every c* parameter is ByRef, so the form's own capture
    ''' variables are what get filled and later cleared.
    ''' </summary>
    Public Sub KeyPressEnCboPrecio(ByVal e As System.Windows.Forms.KeyPressEventArgs, _
                                   ByVal Programa As String, _
                                   ByVal pBaseDeDatos As String, _
                                   ByVal pServidor As String, _
                                   ByVal pAlmacen As Integer, _
                                   ByVal pCaja As Integer, _
                                   ByVal pNombreDeUsuario As String, _
                                   ByRef cProducto As String, _
                                   ByRef cClaveProdServ As String, _
                                   ByRef cDescripcion As String, _
                                   ByRef cCantidad As Decimal, _
                                   ByRef cUnidad As String, _
                                   ByRef cClaveUnidad As String, _
                                   ByRef cNumeroDeSerie As String, _
                                   ByRef cPrecioPorUnidad As Decimal, _
                                   ByRef cImpRetPU As Decimal, _
                                   ByRef cImpTraPU As Decimal, _
                                   ByRef cPrecioPorUnidadSI As Decimal, _
                                   ByRef cTotalGlobalSI As Decimal, _
                                   ByRef cTotalGlobal As Decimal, _
                                   ByRef cDescuento As Decimal, _
                                   ByRef cImporteDescontado As Decimal, _
                                   ByRef cImpuestosRetenidos As Decimal, _
                                   ByRef cImpuestosTrasladados As Decimal, _
                                   ByRef cDetImpRet()(,) As Object, _
                                   ByRef cDetImpTra()(,) As Object, _
                                   ByRef cAportacionExcenta As Decimal, _
                                   ByRef cValorSignificativo As Integer, _
                                   ByRef cListaDePrecios As Integer, _
                                   ByRef cValorEnPuntos As Decimal, _
                                   ByRef cTipoDeMoneda As String, _
                                   ByRef cPorcentajeDeDescuento As Decimal, _
                                   ByRef cPermiteFracciones As Boolean, _
                                   ByRef cPermiteCambiarCantidad As Boolean, _
                                   ByRef cPermiteCambiarImporte As Boolean, _
                                   ByRef cPermiteCambiarDescripcion As Boolean, _
                                   ByVal chkProcesarManual As CheckBox, _
                                   ByRef dgvCaja As DataGridView, _
                                   ByVal cNumeroDeRenglon As Integer, _
                                   ByVal cNumeroDeRegistro As Integer, _
                                   ByVal ElementoCombo As Integer, _
                                   ByRef ArrPrecios(,) As Object, _
                                   ByRef txtCotizacion As TextBox, _
                                   ByRef txtOperacion As TextBox, _
                                   ByVal txtCliente As TextBox, _
                                   ByVal cboSubCliente As ComboBox, _
                                   ByVal ArrSubCliente() As Integer, _
                                   ByVal txtVendedor As TextBox, _
                                   ByVal txtPorcentajeDeComision As TextBox, _
                                   ByRef txtProcesoDeCaptura As TextBox, _
                                   ByRef txtCaptura As TextBox, _
                                   ByRef cboPrecio As ComboBox, _
                                   ByRef txtDescuentoPorCliente As TextBox, _
                                   ByRef txtImpuestos As TextBox, _
                                   ByRef txtAportacionExcenta As TextBox, _
                                   ByRef txtTotalAPagar As TextBox, _
                                   ByRef txtSubTotal As TextBox, _
                                   ByRef txtPuntosXVenta As TextBox, _
                                   ByRef txtTotalEnPuntos As TextBox)
        ' The upper-cased key character's code decides the action: 27 is Esc and 13 is Enter.
        ' Every other key falls through with no effect.
        Dim oChr As Short = Asc(UCase(e.KeyChar))
        Dim NroPos1 As Integer = 0
        Dim NroPos2 As Integer = 0
        Dim PosDolar As Integer = 0
        Dim PrecioPorUnidad As Decimal = 0.00
        Dim TotalGlobalSI As Decimal = 0.00
        Dim PrecioUnitario As Decimal = 0.00
        Dim Precio0 As Object(,) = Nothing
        Dim Precio1 As Object(,) = Nothing

        'Se presionó la tecla ESC
        If oChr = 27 Then
            ' In manual mode the row stays in the grid. Only its unit price, global price and
            ' total cells are blanked, and capture goes back to step 1 with the current
            ' description in the capture box for editing. The c* values are kept.
            If chkProcesarManual.CheckState = CheckState.Checked Then
                dgvCaja.Item(7, cNumeroDeRenglon).Value = "" ''PrecioPorUnidad
                dgvCaja.Item(11, cNumeroDeRenglon).Value = "" ''PrecioGlobal
                dgvCaja.Item(12, cNumeroDeRenglon).Value = "" ''TotalGlobal
                txtProcesoDeCaptura.Text = 1
                txtCaptura.Text = cDescripcion
            Else
                ' Otherwise the row being priced is taken to be the last grid row. It is removed,
                ' every capture variable is reset, and capture restarts at step 0 with an empty
                ' box.
                dgvCaja.Rows.RemoveAt(dgvCaja.Rows.Count - 1) 'Se quita el renglón recién creado
                LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                txtProcesoDeCaptura.Text = 0
                txtCaptura.Text = ""
            End If
            ' Both Esc branches hide the price combo and give the text capture box back its
            ' visibility, its enabled state and the focus with its text selected.
            cboPrecio.Visible = False : cboPrecio.Enabled = False
            txtCaptura.Visible = True : txtCaptura.Enabled = True
            oProcGenerales.SeleccionaElTexto(txtCaptura)

            'Se presionó la tecla INTRO
        ElseIf oChr = 13 Then
            ' Enter on an empty combo does nothing, so the user can still choose a price.
            If Len(cboPrecio.Text.Trim) <= 0 Then Exit Sub
            NroPos2 = 0
            NroPos2 = InStr(1, cboPrecio.Text, "REQUIERE AUTORIZACION")

            'Se recupera el precio
            NroPos1 = InStr(1, cboPrecio.Text, "[")
            NroPos2 = InStr(NroPos1, cboPrecio.Text, "]")
            PosDolar = InStr(1, cboPrecio.Text, "$")

            PrecioPorUnidad = Trim(Mid(cboPrecio.Text, NroPos1 + 1, NroPos2 - NroPos1 - 1))
            TotalGlobalSI = Trim(Mid(cboPrecio.Text, PosDolar + 1, 15))
            ' Only the amount parsed after "$" gates the step: it must be above 0 and at most
            ' 9,999,999.99. Out of range, nothing happens and the combo stays open. The values
            ' written to the grid come from ArrPrecios, not from the parsed text.
            If TotalGlobalSI > 0 And TotalGlobalSI <= 9999999.99 Then
                ' ArrPrecios rows by index: 0 ValorSignificativo, 1 price list, 2 text, 3 unit
                ' price, 4 and 5 per-unit withheld and transferred tax, 6 unit price before tax, 7
                ' total before tax, 8 total, 9 discount percent, 10 discounted amount, 11 and 12
                ' tax totals, 13 and 14 tax detail arrays, 15 exempt contribution, 16 points. Each
                ' Mueve call writes a display cell and the matching c* variable.
                MuevePrecioPorUnidadAlGrid(ArrPrecios(3, ElementoCombo), cNumeroDeRenglon, dgvCaja, cPrecioPorUnidad)
                MueveImpRetAlGrid(ArrPrecios(4, ElementoCombo), cNumeroDeRenglon, dgvCaja, cImpRetPU)
                MueveImpTraAlGrid(ArrPrecios(5, ElementoCombo), cNumeroDeRenglon, dgvCaja, cImpTraPU)

                MuevePrecioPorUnidadSIAlGrid(ArrPrecios(6, ElementoCombo), cNumeroDeRenglon, dgvCaja, cPrecioPorUnidadSI)
                MueveTotalGlobalSIAlGrid(ArrPrecios(7, ElementoCombo), cNumeroDeRenglon, dgvCaja, cTotalGlobalSI)
                MueveTotalGlobalAlGrid(ArrPrecios(8, ElementoCombo), cNumeroDeRenglon, dgvCaja, cTotalGlobal)
                MueveDescuentoAlGrid(ArrPrecios(9, ElementoCombo), cNumeroDeRenglon, dgvCaja, cDescuento)
                MueveImporteDescontadoAlGrid(ArrPrecios(10, ElementoCombo), cNumeroDeRenglon, dgvCaja, cImporteDescontado)
                MueveImpuestosRetenidosAlGrid(ArrPrecios(11, ElementoCombo), cNumeroDeRenglon, dgvCaja, cImpuestosRetenidos)
                MueveImpuestosTrasladadosAlGrid(ArrPrecios(12, ElementoCombo), cNumeroDeRenglon, dgvCaja, cImpuestosTrasladados)
                ' The tax detail arrays are kept per grid row in the jagged cDetImpRet and
                ' cDetImpTra arrays, indexed by row number rather than stored in the grid.
                MueveDetalleImpuestosRetenidosAlArray(ArrPrecios(13, ElementoCombo), cNumeroDeRenglon, cDetImpRet)
                MueveDetalleImpuestosTrasladadosAlArray(ArrPrecios(14, ElementoCombo), cNumeroDeRenglon, cDetImpTra)
                MueveAportacionAlGrid(ArrPrecios(15, ElementoCombo), cNumeroDeRenglon, dgvCaja, cAportacionExcenta)
                MueveValorEnPuntosSeleccionadoAlGrid(ArrPrecios(16, ElementoCombo), cNumeroDeRenglon, dgvCaja, cValorEnPuntos)

                MueveValorSiginificativoAlGrid(ArrPrecios(0, ElementoCombo), cNumeroDeRenglon, dgvCaja, cValorSignificativo)
                MueveListaSeleccionadaAlGrid(ArrPrecios(1, ElementoCombo), cNumeroDeRenglon, dgvCaja, cListaDePrecios)

                ' Only a column whose ValorSignificativo is 1 is added to the money totals.
                ' ObtenerLosValoresGuardadosYRestarlos reads the same flag from grid column 19 to
                ' decide whether to subtract a row from the money totals or from the points total.
                If ArrPrecios(0, ElementoCombo) = 1 Then
                    AcumulaImportesEnTotales(ArrPrecios(7, ElementoCombo), _
                                             ArrPrecios(10, ElementoCombo), _
                                             ArrPrecios(11, ElementoCombo), _
                                             ArrPrecios(12, ElementoCombo), _
                                             ArrPrecios(15, ElementoCombo), _
                                             ArrPrecios(8, ElementoCombo), _
                                             ArrPrecios(16, ElementoCombo), _
                                             txtSubTotal, _
                                             txtDescuentoPorCliente, _
                                             txtImpuestos, _
                                             txtAportacionExcenta, _
                                             txtTotalAPagar, _
                                             txtPuntosXVenta)
                End If

                ' The row is saved after the Mueve calls because RegistrarProducto reads the c*
                ' values they just set. The grid row number is used as the line sequence, and the
                ' tax detail arrays go straight from ArrPrecios.
                RegistrarProducto(Programa, pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario, cNumeroDeRegistro, _
                                  txtCotizacion, txtOperacion, txtCliente, cboSubCliente, ArrSubCliente, txtVendedor, txtPorcentajeDeComision, _
                                  cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cTipoDeMoneda, cPrecioPorUnidad, _
                                  cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, _
                                  cImpuestosRetenidos, cImpuestosTrasladados, cAportacionExcenta, cListaDePrecios, cValorSignificativo, _
                                  cNumeroDeSerie, cValorEnPuntos, ArrPrecios(13, ElementoCombo), ArrPrecios(14, ElementoCombo))

                ' Setting step 0 brings back the code-entry prompt. The capture variables are
                ' cleared only after RegistrarProducto has read them.
                txtProcesoDeCaptura.Text = 0
                cboPrecio.Items.Clear()
                cboPrecio.Enabled = False
                cboPrecio.Visible = False

                txtCaptura.Text = "" : txtCaptura.Enabled = True : txtCaptura.Visible = True
                LimpiarCamposDeCapturaPorProducto(cProducto, cClaveProdServ, cDescripcion, cCantidad, cUnidad, cClaveUnidad, cNumeroDeSerie, cPrecioPorUnidad, cImpRetPU, cImpTraPU, cPrecioPorUnidadSI, cTotalGlobalSI, cTotalGlobal, cDescuento, cImporteDescontado, cImpuestosRetenidos, cImpuestosTrasladados, cDetImpRet, cDetImpTra, cAportacionExcenta, cValorSignificativo, cListaDePrecios, cValorEnPuntos, cTipoDeMoneda, cPorcentajeDeDescuento, cPermiteFracciones, cPermiteCambiarCantidad, cPermiteCambiarImporte, cPermiteCambiarDescripcion)
                txtCaptura.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets every per-product capture variable to an empty string, 0 or False, between products
    ''' and when a price choice is cancelled.
    ''' </summary>
    Public Sub LimpiarCamposDeCapturaPorProducto(ByRef cProducto As String, _
                                                 ByRef cClaveProdServ As String, _
                                                 ByRef cDescripcion As String, _
                                                 ByRef cCantidad As Decimal, _
                                                 ByRef cUnidad As String, _
                                                 ByRef cClaveUnidad As String, _
                                                 ByRef cNumeroDeSerie As String, _
                                                 ByRef cPrecioPorUnidad As Decimal, _
                                                 ByRef cImpRetPU As Decimal, _
                                                 ByRef cImpTraPU As Decimal, _
                                                 ByRef cPrecioPorUnidadSI As Decimal, _
                                                 ByRef cTotalGlobalSI As Decimal, _
                                                 ByRef cTotalGlobal As Decimal, _
                                                 ByRef cDescuento As Decimal, _
                                                 ByRef cImporteDescontado As Decimal, _
                                                 ByRef cImpuestosRetenidos As Decimal, _
                                                 ByRef cImpuestosTrasladados As Decimal, _
                                                 ByRef cDetImpRet()(,) As Object, _
                                                 ByRef cDetImpTra()(,) As Object, _
                                                 ByRef cAportacionExcenta As Decimal, _
                                                 ByRef cValorSignificativo As Integer, _
                                                 ByRef cListaDePrecios As Integer, _
                                                 ByRef cValorEnPuntos As Decimal, _
                                                 ByRef cTipoDeMoneda As String, _
                                                 ByRef cPorcentajeDeDescuento As Decimal, _
                                                 ByRef cPermiteFracciones As Boolean, _
                                                 ByRef cPermiteCambiarCantidad As Boolean, _
                                                 ByRef cPermiteCambiarImporte As Boolean, _
                                                 ByRef cPermiteCambiarDescripcion As Boolean)

        cProducto = ""
        cClaveProdServ = ""
        cDescripcion = ""
        cCantidad = 0
        cUnidad = ""
        cClaveUnidad = ""
        cNumeroDeSerie = ""
        cPrecioPorUnidad = 0
        cImpRetPU = 0
        cImpTraPU = 0
        cPrecioPorUnidadSI = 0
        cTotalGlobalSI = 0
        cTotalGlobal = 0
        cDescuento = 0
        cImporteDescontado = 0
        cImpuestosRetenidos = 0
        cImpuestosTrasladados = 0
        ' Only slot 500 of each jagged tax detail array is reset, to a 5-by-0 array. The detail
        ' arrays of other rows stay as they are, and both outer arrays must have at least 501
        ' slots.
        cDetImpRet(500) = New Object(4, -1) {}
        cDetImpTra(500) = New Object(4, -1) {}
        cAportacionExcenta = 0
        cValorSignificativo = 0
        cListaDePrecios = 0
        cValorEnPuntos = 0
        cTipoDeMoneda = ""
        cPorcentajeDeDescuento = 0
        cPermiteFracciones = False
        cPermiteCambiarCantidad = False
        cPermiteCambiarImporte = False
        cPermiteCambiarDescripcion = False

    End Sub
    ''' <summary>
    ''' Each Mueve* helper writes one value into a fixed column of grid row cNumeroDeRenglon and
    ''' mirrors the raw value into its ByRef capture variable. Columns: 1 product, 2 product/service
    ''' key, 3 description, 4 quantity, 5 unit, 6 unit key, 7 unit price, 8 and 9 per-unit taxes, 10
    ''' unit price before tax, 11 total before tax, 12 total, 13 discount percent, 14 discounted
    ''' amount, 15 serial, 16 and 17 tax totals, 18 contribution, 19 ValorSignificativo, 20 price
    ''' list, 21 points, 22 fractions flag.
    ''' </summary>
    Public Sub MueveElCampoProductoAlGrid(ByVal Producto As String, _
                                          ByVal cNumeroDeRenglon As Integer, _
                                          ByRef dgvCaja As DataGridView, _
                                          ByRef cProducto As String)
        dgvCaja.Item(1, cNumeroDeRenglon).Value = Producto
        cProducto = Producto
    End Sub
    Public Sub MueveClaveProdServAlGrid(ByVal ClaveProdServ As String, _
                                        ByVal cNumeroDeRenglon As Integer, _
                                        ByRef dgvCaja As DataGridView, _
                                        ByRef cClaveProdServ As String)
        dgvCaja.Item(2, cNumeroDeRenglon).Value = ClaveProdServ
        cClaveProdServ = ClaveProdServ
    End Sub
    Public Sub MueveLaDescripcionAlGrid(ByVal Texto As String, _
                                        ByVal cNumeroDeRenglon As Integer, _
                                        ByRef dgvCaja As DataGridView, _
                                        ByRef cDescripcion As String)
        ' Both the grid cell and the capture variable get the trimmed text, so later comparisons
        ' never see leading or trailing spaces.
        dgvCaja.Item(3, cNumeroDeRenglon).Value = Texto.Trim 'Descripcion
        cDescripcion = Texto.Trim
    End Sub
    Public Sub MueveCantidadAlGrid(ByVal Cantidad As Decimal, _
                                   ByVal cNumeroDeRenglon As Integer, _
                                   ByRef dgvCaja As DataGridView, _
                                   ByRef cCantidad As Decimal)
        ' The grid shows the quantity with three decimals, for example 2 as "2.000", while
        ' cCantidad keeps the exact Decimal.
        dgvCaja.Item(4, cNumeroDeRenglon).Value = Format(Cantidad, "##,###,##0.000")
        cCantidad = Cantidad
    End Sub
    Public Sub MuevePrecioPorUnidadAlGrid(ByVal PrecioPorUnidad As Decimal, _
                                          ByVal cNumeroDeRenglon As Integer, _
                                          ByRef dgvCaja As DataGridView, _
                                          ByRef cPrecioPorUnidad As Decimal)
        ' This money format shows at least two and at most six decimals. For example, 104.4 shows
        ' as "$104.40" and 0.1234567 as "$0.123457". The grid therefore holds display strings, and
        ' the capture variable keeps the unrounded number that RegistrarProducto uses.
        dgvCaja.Item(7, cNumeroDeRenglon).Value = Format(PrecioPorUnidad, "$###,###,###,##0.00####") 'PrecioPorUnidad
        cPrecioPorUnidad = PrecioPorUnidad
    End Sub
    Public Sub MueveImpRetAlGrid(ByVal ImpRet As Decimal, _
                                 ByVal cNumeroDeRenglon As Integer, _
                                 ByRef dgvCaja As DataGridView, _
                                 ByRef cImpRet As Decimal)
        dgvCaja.Item(8, cNumeroDeRenglon).Value = Format(ImpRet, "$###,###,###,##0.00####") 'ImpRetPU
        cImpRet = ImpRet
    End Sub
    Public Sub MueveImpTraAlGrid(ByVal ImpTra As Decimal, _
                                 ByVal cNumeroDeRenglon As Integer, _
                                 ByRef dgvCaja As DataGridView, _
                                 ByRef cImpTra As Decimal)
        dgvCaja.Item(9, cNumeroDeRenglon).Value = Format(ImpTra, "$###,###,###,##0.00####") 'ImpTraPU
        cImpTra = ImpTra
    End Sub
    Public Sub MuevePrecioPorUnidadSIAlGrid(ByVal PrecioPorUnidadSI As Decimal, _
                                            ByVal cNumeroDeRenglon As Integer, _
                                            ByRef dgvCaja As DataGridView, _
                                            ByRef cPrecioPorUnidadSI As Decimal)
        dgvCaja.Item(10, cNumeroDeRenglon).Value = Format(PrecioPorUnidadSI, "$###,###,###,##0.00####") 'PrecioPorUnidadSI
        cPrecioPorUnidadSI = PrecioPorUnidadSI
    End Sub
    Public Sub MueveTotalGlobalSIAlGrid(ByVal TotalGlobalSI As Decimal, _
                                        ByVal cNumeroDeRenglon As Integer, _
                                        ByRef dgvCaja As DataGridView, _
                                        ByRef cTotalGlobalSI As Decimal)
        dgvCaja.Item(11, cNumeroDeRenglon).Value = Format(TotalGlobalSI, "$###,###,###,##0.00####") 'PrecioGlobal
        cTotalGlobalSI = TotalGlobalSI
    End Sub
    Public Sub MueveTotalGlobalAlGrid(ByVal TotalGlobal As Decimal, _
                                      ByVal cNumeroDeRenglon As Integer, _
                                      ByRef dgvCaja As DataGridView, _
                                      ByRef cTotalGlobal As Decimal)
        dgvCaja.Item(12, cNumeroDeRenglon).Value = Format(TotalGlobal, "$###,###,###,##0.00####") 'TotalGlobal
        cTotalGlobal = TotalGlobal
    End Sub
    Public Sub MueveDescuentoAlGrid(ByVal Descuento As Decimal, _
                                    ByVal cNumeroDeRenglon As Integer, _
                                    ByRef dgvCaja As DataGridView, _
                                    ByRef cDescuento As Decimal)
        ' The percentage is shown with a trailing "%", for example 10 as "10.00%".
        ' ObtenerLosValoresGuardadosYRestarlos strips the "%" before turning the cell back into a
        ' number.
        dgvCaja.Item(13, cNumeroDeRenglon).Value = Format(Descuento, "###,###,###,##0.00####") & "%" 'Descuento
        cDescuento = Descuento
    End Sub
    Public Sub MueveImporteDescontadoAlGrid(ByVal ImporteDescontado As Decimal, _
                                            ByVal cNumeroDeRenglon As Integer, _
                                            ByRef dgvCaja As DataGridView, _
                                            ByRef cImporteDescontado As Decimal)
        dgvCaja.Item(14, cNumeroDeRenglon).Value = Format(ImporteDescontado, "$###,###,###,##0.00####") 'ImporteDescontado
        cImporteDescontado = ImporteDescontado
    End Sub
    Public Sub MueveImpuestosRetenidosAlGrid(ByVal ImpuestosRetenidos As Decimal, _
                                             ByVal cNumeroDeRenglon As Integer, _
                                             ByRef dgvCaja As DataGridView, _
                                             ByRef cImpuestosRetenidos As Decimal)
        ' Tax totals are shown with six fixed decimals and no currency sign, for example 28.8 as
        ' "28.800000".
        dgvCaja.Item(16, cNumeroDeRenglon).Value = Format(ImpuestosRetenidos, "##,###,##0.000000") 'ImpuestosRetenidos
        cImpuestosRetenidos = ImpuestosRetenidos
    End Sub
    Public Sub MueveImpuestosTrasladadosAlGrid(ByVal ImpuestosTrasladados As Decimal, _
                                               ByVal cNumeroDeRenglon As Integer, _
                                               ByRef dgvCaja As DataGridView, _
                                               ByRef cImpuestosTrasladados As Decimal)
        dgvCaja.Item(17, cNumeroDeRenglon).Value = Format(ImpuestosTrasladados, "##,###,##0.000000") 'ImpuestosTrasladados
        cImpuestosTrasladados = ImpuestosTrasladados
    End Sub
    ''' <summary>
    ''' Copies a withheld-tax detail array (five rows by N columns) into the jagged per-row array.
    ''' The row's slot is first cut back to a single column, so detail left from an earlier price
    ''' choice on the same row is dropped. When DetImpRet is Nothing, that single empty column is
    ''' all that remains. The loop then grows the slot one column at a time while copying, because
    ''' ReDim Preserve can only resize the last dimension.
    ''' </summary>
    Public Sub MueveDetalleImpuestosRetenidosAlArray(ByVal DetImpRet(,) As Object, _
                                                     ByVal cNumeroDeRenglon As Integer, _
                                                     ByRef cDetImpRet()(,) As Object)
        Dim RegAct As Integer = 0
        Dim NumElem As Integer = 0

        ReDim Preserve cDetImpRet(cNumeroDeRenglon)(4, 0)

        If Not IsNothing(DetImpRet) Then
            NumElem = UBound(DetImpRet, 2)
            For RegAct = 0 To NumElem
                ReDim Preserve cDetImpRet(cNumeroDeRenglon)(4, RegAct)
                cDetImpRet(cNumeroDeRenglon)(0, RegAct) = DetImpRet(0, RegAct)
                cDetImpRet(cNumeroDeRenglon)(1, RegAct) = DetImpRet(1, RegAct)
                cDetImpRet(cNumeroDeRenglon)(2, RegAct) = DetImpRet(2, RegAct)
                cDetImpRet(cNumeroDeRenglon)(3, RegAct) = DetImpRet(3, RegAct)
                cDetImpRet(cNumeroDeRenglon)(4, RegAct) = DetImpRet(4, RegAct)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same copy for the transferred-tax detail. UBound reads the column count of the incoming
    ''' array, which TrabajarPrecios creates with at least one column.
    ''' </summary>
    Public Sub MueveDetalleImpuestosTrasladadosAlArray(ByVal DetImpTra(,) As Object, _
                                                       ByVal cNumeroDeRenglon As Integer, _
                                                       ByRef cDetImpTra()(,) As Object)
        Dim RegAct As Integer = 0
        Dim NumElem As Integer = 0

        ReDim Preserve cDetImpTra(cNumeroDeRenglon)(4, 0)
        NumElem = UBound(DetImpTra, 2)
        For RegAct = 0 To NumElem
            ReDim Preserve cDetImpTra(cNumeroDeRenglon)(4, RegAct)
            cDetImpTra(cNumeroDeRenglon)(0, RegAct) = DetImpTra(0, RegAct)
            cDetImpTra(cNumeroDeRenglon)(1, RegAct) = DetImpTra(1, RegAct)
            cDetImpTra(cNumeroDeRenglon)(2, RegAct) = DetImpTra(2, RegAct)
            cDetImpTra(cNumeroDeRenglon)(3, RegAct) = DetImpTra(3, RegAct)
            cDetImpTra(cNumeroDeRenglon)(4, RegAct) = DetImpTra(4, RegAct)
        Next
    End Sub
    Public Sub MueveAportacionAlGrid(ByVal AportacionExcenta As Decimal, _
                                     ByVal cNumeroDeRenglon As Integer, _
                                     ByRef dgvCaja As DataGridView, _
                                     ByRef cAportacionExcenta As Decimal)
        dgvCaja.Item(18, cNumeroDeRenglon).Value = Format(AportacionExcenta, "$###,###,###,##0.00####") 'AportacionExcenta
        cAportacionExcenta = AportacionExcenta
    End Sub
    Public Sub MueveValorEnPuntosSeleccionadoAlGrid(ByVal ValorEnPuntos As Decimal, _
                                                    ByVal cNumeroDeRenglon As Integer, _
                                                    ByRef dgvCaja As DataGridView, _
                                                    ByRef cValorEnPuntos As Decimal)
        ' Points, ValorSignificativo, price list and the fractions flag are stored raw rather than
        ' formatted, so ObtenerLosValoresGuardadosYRestarlos can read column 19 back directly as a
        ' flag.
        dgvCaja.Item(21, cNumeroDeRenglon).Value = ValorEnPuntos 'ValorEnPuntos
        cValorEnPuntos = ValorEnPuntos
    End Sub
    Public Sub MueveValorSiginificativoAlGrid(ByVal ValorSignificativo As Decimal, _
                                    ByVal cNumeroDeRenglon As Integer, _
                                    ByRef dgvCaja As DataGridView, _
                                    ByRef cValorSignificativo As Decimal)
        dgvCaja.Item(19, cNumeroDeRenglon).Value = ValorSignificativo 'ValorSignificativo
        cValorSignificativo = ValorSignificativo
    End Sub
    Public Sub MueveListaSeleccionadaAlGrid(ByVal Lista As Integer, _
                                            ByVal cNumeroDeRenglon As Integer, _
                                            ByRef dgvCaja As DataGridView, _
                                            ByRef cListaDePrecios As Decimal)
        dgvCaja.Item(20, cNumeroDeRenglon).Value = Lista 'ListaSeleccionada
        cListaDePrecios = Lista
    End Sub
    Public Sub MueveUnidadAlGrid(ByVal Unidad As String, _
                                 ByVal cNumeroDeRenglon As Integer, _
                                 ByRef dgvCaja As DataGridView, _
                                 ByRef cUnidad As String)
        dgvCaja.Item(5, cNumeroDeRenglon).Value = Unidad
        cUnidad = Unidad
    End Sub
    Public Sub MueveClaveUnidadAlGrid(ByVal ClaveUnidad As String, _
                                      ByVal cNumeroDeRenglon As Integer, _
                                      ByRef dgvCaja As DataGridView, _
                                      ByRef cClaveUnidad As String)
        dgvCaja.Item(6, cNumeroDeRenglon).Value = ClaveUnidad
        cClaveUnidad = ClaveUnidad
    End Sub
    Public Sub MuevePermitirFraccionesAlGrid(ByVal PermitirFracciones As Integer, _
                                             ByVal cNumeroDeRenglon As Integer, _
                                             ByRef dgvCaja As DataGridView, _
                                             ByRef cPermitirFracciones As Integer)
        dgvCaja.Item(22, cNumeroDeRenglon).Value = PermitirFracciones 'Si se permiten o no las fracciones de artículo
        cPermitirFracciones = PermitirFracciones
    End Sub
    Public Sub MueveNumeroDeSerieAlGrid(ByVal NumeroDeSerie As String, _
                                        ByVal cNumeroDeRenglon As Integer, _
                                        ByRef dgvCaja As DataGridView, _
                                        ByRef cNumeroDeSerie As String)
        dgvCaja.Item(15, cNumeroDeRenglon).Value = NumeroDeSerie 'Numero de serie
        cNumeroDeSerie = NumeroDeSerie
    End Sub
    ''' <summary>
    ''' Adds one product's figures to the running totals shown in the summary boxes. Each box is
    ''' read back with CDec, increased and reformatted with the two-to-six-decimal money format.
    ''' Taxes move by transferred minus withheld: a row with 28.8 transferred and 0 withheld raises
    ''' the tax box by 28.8. KeyPressEnCboPrecio passes the total before tax as TotalGlobalSI
    ''' (subtotal) and the total as TotalAPagar.
    ''' </summary>
    Public Sub AcumulaImportesEnTotales(ByVal TotalGlobalSI As Decimal, _
                                        ByVal ImporteDescontado As Decimal, _
                                        ByVal ImpuestosRetenidos As Decimal, _
                                        ByVal ImpuestosTrasladados As Decimal, _
                                        ByVal AportacionExcenta As Decimal, _
                                        ByVal TotalAPagar As Decimal, _
                                        ByVal ValorEnPuntos As Decimal, _
                                        ByRef txtSubTotalO As TextBox, _
                                        ByRef txtDescuentoPorClienteO As TextBox, _
                                        ByRef txtImpuestosO As TextBox, _
                                        ByRef txtAportacionExcentaO As TextBox, _
                                        ByRef txtTotalAPagarO As TextBox, _
                                        ByRef txtPuntosXVentaO As TextBox)
        txtSubTotalO.Text = Format(CDec(txtSubTotalO.Text) + TotalGlobalSI, "$###,###,###,##0.00####")
        txtDescuentoPorClienteO.Text = Format(CDec(txtDescuentoPorClienteO.Text) + ImporteDescontado, "$###,###,###,##0.00####")
        txtImpuestosO.Text = Format((CDec(txtImpuestosO.Text) + ImpuestosTrasladados) - ImpuestosRetenidos, "$###,###,###,##0.00####")
        txtAportacionExcentaO.Text = Format(CDec(txtAportacionExcentaO.Text) + AportacionExcenta, "$###,###,###,##0.00####")
        txtTotalAPagarO.Text = Format(CDec(txtTotalAPagarO.Text) + TotalAPagar, "$###,###,###,##0.00####")

    End Sub
    Public Sub AcumulaValoresEnPuntos(ByVal TotalAPagar As Decimal, _
                                      ByRef txtTotalEnPuntos As TextBox)

    End Sub
    ''' <summary>
    ''' Saves one product line through clsRegistrarProductoSP. Programa "C" saves it under a
    ''' quotation number and "O" under a sale number for the warehouse and register. For any other
    ''' value no number is fetched, no operation is set and neither process flag is raised. Client,
    ''' sub-client, salesperson and commission are read from the passed controls at save time.
    ''' </summary>
    Public Sub RegistrarProducto(ByVal Programa As String, _
                                 ByVal pBaseDeDatos As String, _
                                 ByVal pServidor As String, _
                                 ByVal pAlmacen As Integer, _
                                 ByVal pCaja As Integer, _
                                 ByVal pNombreDeUsuario As String, _
                                 ByVal Secuencia As Integer, _
                                 ByRef txtCotizacion As TextBox, _
                                 ByRef txtOperacion As TextBox, _
                                 ByVal txtCliente As TextBox, _
                                 ByVal cboSubCliente As ComboBox, _
                                 ByVal ArrSubCliente() As Integer, _
                                 ByVal txtVendedor As TextBox, _
                                 ByVal txtPorcentajeDeComision As TextBox, _
                                 ByVal cProducto As String, _
                                 ByVal cClaveProdServ As String, _
                                 ByVal cDescripcion As String, _
                                 ByVal cCantidad As Decimal, _
                                 ByVal cUnidad As String, _
                                 ByVal cClaveUnidad As String, _
                                 ByVal cTipoDeMoneda As String, _
                                 ByVal cPrecioPorUnidad As Decimal, _
                                 ByVal cImpRetPU As Decimal, _
                                 ByVal cImpTraPU As Decimal, _
                                 ByVal cPrecioPorUnidadSI As Decimal, _
                                 ByVal cTotalGlobalSI As Decimal, _
                                 ByVal cTotalGlobal As Decimal, _
                                 ByVal cDescuento As Decimal, _
                                 ByVal cImporteDescontado As Decimal, _
                                 ByVal cImpuestosRetenidos As Decimal, _
                                 ByVal cImpuestosTrasladados As Decimal, _
                                 ByVal cAportacionExcenta As Decimal, _
                                 ByVal cListaDePrecios As Integer, _
                                 ByVal cValorSignificativo As Integer, _
                                 ByVal cNumeroDeSerie As String, _
                                 ByVal cValorEnPuntos As Decimal, _
                                 Optional ByVal ImpRet As Object(,) = Nothing, _
                                 Optional ByVal ImpTra As Object(,) = Nothing)
        Dim drResultado As SqlClient.SqlDataReader = Nothing

        'Si es cotización...
        If Programa = "C" Then
            ' A blank or "0" number means this is the first product, so a new consecutive number
            ' is fetched and kept in the box. Later products of the same document reuse it. For
            ' example, an empty txtOperacion gets the number returned by the register routine, and
            ' the second product finds it already there.
            If Len(txtCotizacion.Text.Trim) = 0 Then
                txtCotizacion.Text = ObtenerConsecutivoDeOperacionDeCotizacion(pBaseDeDatos, pServidor, pAlmacen, pNombreDeUsuario)
            ElseIf txtCotizacion.Text.Trim = "0" Then
                txtCotizacion.Text = ObtenerConsecutivoDeOperacionDeCotizacion(pBaseDeDatos, pServidor, pAlmacen, pNombreDeUsuario)
            End If

            'Si es venta normal...
        ElseIf Programa = "O" Then
            If Len(txtOperacion.Text.Trim) = 0 Then
                txtOperacion.Text = ObtenerConsecutivoDeOperacionDeCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario)
            ElseIf txtOperacion.Text.Trim = "0" Then
                txtOperacion.Text = ObtenerConsecutivoDeOperacionDeCaja(pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario)
            End If
        End If

        'Se  registra el producto
        With New clsRegistrarProductoSP
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor

            'Si es cotización...
            If Programa = "C" Then
                .Almacen = pAlmacen
                .Operacion = txtCotizacion.Text
                'Si es venta normal...
            ElseIf Programa = "O" Then
                .Almacen = pAlmacen
                .Caja = pCaja
                .Operacion = txtOperacion.Text
            End If

            ' IIf evaluates both branches, and the result is the text when it is numeric,
            ' otherwise 0. A blank client therefore saves as client 0.
            .Cliente = IIf(IsNumeric(txtCliente.Text), txtCliente.Text, 0)
            .SubCliente = 0
            ' The sub-client id comes from ArrSubCliente at the combo's selected position. Free
            ' text typed into the combo without a selection leaves the sub-client at 0.
            If cboSubCliente.Text.Trim > "" Then
                If Not cboSubCliente.SelectedIndex < 0 Then
                    .SubCliente = ArrSubCliente(cboSubCliente.SelectedIndex)
                End If
            End If
            ' Lines saved from here always carry no credit sale, no advance payment and zero
            ' payments.
            .VentaACredito = 0
            .ImporteDeAnticipo = 0
            .NumeroDePagos = 0

            .Vendedor = IIf(IsNumeric(txtVendedor.Text), txtVendedor.Text, 0)
            .PorcentajeDeComision = IIf(IsNumeric(txtPorcentajeDeComision.Text), txtPorcentajeDeComision.Text, 0)

            .Secuencia = Secuencia
            .Producto = cProducto
            .ClaveProdServ = cClaveProdServ
            .Descripcion = cDescripcion
            .Cantidad = cCantidad
            .Unidad = cUnidad
            .ClaveUnidad = cClaveUnidad
            .TipoDeMoneda = cTipoDeMoneda
            .PrecioPorUnidad = cPrecioPorUnidad
            .ImpRetenidos = cImpRetPU
            .ImpTrasladados = cImpTraPU
            'los PUS
            .PrecioPorUnidadMI = cPrecioPorUnidadSI
            .ImpuestosRetenidos = cImpuestosRetenidos
            .ImpuestosTrasladados = cImpuestosTrasladados
            .Descuento = cImporteDescontado
            .AportacionExcenta = cAportacionExcenta
            'Ahora los totales
            .TotalAPagar = cTotalGlobalSI
            .TotalAPagarCImp = cTotalGlobal
            .PorcentajeDeDescuento = cDescuento
            .ListaDePrecios = cListaDePrecios
            .ValorSignificativo = cValorSignificativo
            .NumeroDeSerie = cNumeroDeSerie
            .ValorEnPuntos = cValorEnPuntos

            .ImpRet = ImpRet
            .ImpTra = ImpTra

            'Si es cotización...
            If Programa = "C" Then
                .ProcesarCotizacion = True
                'Si es venta normal...
            ElseIf Programa = "O" Then
                .ProcesarVenta = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Passes an invoice's PDF, XML and second XML names and contents, together with its warehouse,
    ''' register, operation and consecutive, to clsLevantaPDFyXML. Actualizar is set last, after all
    ''' the data.
    ''' </summary>
    Public Sub EnviarFacturasAlServidor(ByVal pBaseDeDatos As String, _
                                        ByVal pServidor As String, _
                                        ByVal pAlmacen As Integer, _
                                        ByVal pCaja As Integer, _
                                        ByVal pOperacion As Long, _
                                        ByVal pConsecutivo As Integer, _
                                        ByVal pNombrePDF As String, _
                                        ByVal pArchivoPDF As String, _
                                        ByVal pNombreXML As String, _
                                        ByVal pArchivoXML As String, _
                                        ByVal pNombreCXML As String, _
                                        ByVal pArchivoCXML As String)
        With New clsLevantaPDFXML.clsLevantaPDFyXML
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor
            .Almacen = pAlmacen
            .Caja = pCaja
            .Operacion = pOperacion
            .Consecutivo = pConsecutivo
            .NombrePDF = pNombrePDF
            .ArchivoPDF = pArchivoPDF
            .NombreXML = pNombreXML
            .ArchivoXML = pArchivoXML
            .NombreCXML = pNombreCXML
            .ArchivoCXML = pArchivoCXML
            .Actualizar = True
        End With
    End Sub
    ''' <summary>
    ''' Asks oMantCotizaciones.GrabarCotizacion for the next quotation number. The first row of the
    ''' returned reader is used only when its Resultado is "OK" and Operacion is numeric; otherwise
    ''' the result is 0. RegistrarProducto then stores that 0 and asks for a number again on the
    ''' next product.
    ''' </summary>
    Public Function ObtenerConsecutivoDeOperacionDeCotizacion(ByVal pBaseDeDatos As String, _
                                                         ByVal pServidor As String, _
                                                         ByVal pAlmacen As Integer, _
                                                         ByVal pNombreDeUsuario As String) As Long
        Dim ProxOperacion As Long = 0
        Dim drResultado As SqlClient.SqlDataReader = Nothing

        drResultado = oMantCotizaciones.GrabarCotizacion(pBaseDeDatos, pServidor, pAlmacen, pNombreDeUsuario)
        If drResultado.HasRows Then
            drResultado.Read()
            If drResultado("Resultado") = "OK" Then
                If IsNumeric(drResultado("Operacion")) Then ProxOperacion = drResultado("Operacion")
            End If
        End If
        drResultado.Close()

        Return ProxOperacion

    End Function
    ''' <summary>
    ''' Register-sale counterpart of the quotation routine, using oMantOpCaja.GrabarVenta. It
    ''' returns 0 when the reader has no rows or Resultado is not "OK", and the reader is closed in
    ''' every case.
    ''' </summary>
    Public Function ObtenerConsecutivoDeOperacionDeCaja(ByVal pBaseDeDatos As String, _
                                                        ByVal pServidor As String, _
                                                        ByVal pAlmacen As Integer, _
                                                        ByVal pCaja As Integer, _
                                                        ByVal pNombreDeUsuario As String) As Long
        Dim ProxOperacion As Long = 0
        Dim drResultado As SqlClient.SqlDataReader = Nothing

        drResultado = oMantOpCaja.GrabarVenta(pBaseDeDatos, pServidor, pAlmacen, pCaja, pNombreDeUsuario)
        If drResultado.HasRows Then
            drResultado.Read()
            If drResultado("Resultado") = "OK" Then
                ProxOperacion = drResultado("Operacion")
            End If
        End If
        drResultado.Close()

        Return ProxOperacion

    End Function
    ''' <summary>
    ''' Builds the array behind the price combo: one column per price option, with the rows listed
    ''' in KeyPressEnCboPrecio. TipoDeProceso 0 offers every price list row in Tabla; TipoDeProceso
    ''' 1 prices only the first row. Rows whose computed unit price is 0 or less give no column. The
    ''' ByRef Imp* outputs end up holding the last accepted option's figures. When nothing is
    ''' accepted, or TipoDeProceso is neither 0 nor 1, the returned array has no columns.
    ''' </summary>
    Public Function ArmaEstructuraParaMostrarPrecioDeVenta(ByVal dsInformacion As DataSet, _
                                                           ByVal Producto As String, _
                                                           ByVal Descripcion As String, _
                                                           ByVal TipoDeMoneda As String, _
                                                           ByVal Tabla As String, _
                                                           ByVal Cantidad As Decimal, _
                                                           ByVal TipoDeProceso As Integer, _
                                                           ByRef ValorSignificativo As Integer, _
                                                           ByRef ListaDePrecios As Integer, _
                                                           ByRef ImpPrecPorUnidad As Decimal, _
                                                           ByRef ImpImpRetPU As Decimal, _
                                                           ByRef ImpImpTraPU As Decimal, _
                                                           ByRef ImpPrecPorUnidadSI As Decimal, _
                                                           ByRef ImpTotalGlobalSI As Decimal, _
                                                           ByRef ImpTotalGlobal As Decimal, _
                                                           ByRef ImpDescuento As Decimal, _
                                                           ByRef ImpImporteDescontado As Decimal, _
                                                           ByRef ImpRetG As Decimal, _
                                                           ByRef ImpTraG As Decimal, _
                                                           ByRef DetImpRet(,) As Object, _
                                                           ByRef DetImpTra(,) As Object, _
                                                           ByRef ImpAportacionExcenta As Decimal, _
                                                           ByRef ValorEnPuntos As Decimal) As System.Array
        Dim Precio(,) As Object = Nothing
        Dim DR As System.Data.DataRow
        Dim RegAct As Integer = 0
        Dim NumRegs As Integer = 0
        Dim TipoDeCambio As Decimal = 1.00

        'Se obtiene el valor de venta o precio de venta del tipo de moneda seleccionado.
        If dsInformacion.Tables("TDM").Rows.Count > 0 Then
            TipoDeCambio = dsInformacion.Tables("TDM").Rows(0)("ValorDeVenta")
            ValorSignificativo = 1
        End If

        'Se obtiene el precio segun la Cantidad
        If TipoDeProceso = 0 Then
            For Each DR In dsInformacion.Tables(Tabla).Rows
                Dim cLista As Integer = 0
                Dim cPrecUni As Decimal = 0.00
                Dim cPrecUniSI As Decimal = 0.00
                Dim cTotaGloSI As Decimal = 0.00
                Dim cTotaGlo As Decimal = 0.00
                Dim cDescuento As Decimal = 0.00
                Dim cImDesc As Decimal = 0.00
                Dim cImpRetPU As Decimal = 0.00
                Dim cImpTraPU As Decimal = 0.00
                Dim cAportExcenta As Decimal = 0.00
                'los rets y los tras
                Dim ImpRetDR As Decimal = 0.00
                Dim ImpTraDR As Decimal = 0.00
                'y ahora cantiDR: aquellas para definir los precios 2015
                Dim cCantiDR_Inicio As Decimal = 0.00
                Dim cCantiDR_Final As Decimal = 0.00

                cLista = DR("Lista")
                ' Descripcion is rebuilt for each row, so the caller's description text is not
                ' used in this mode.
                Descripcion = ""

                If IsNumeric(DR("Cantidad inicial de producto para precio")) Then
                    cCantiDR_Inicio = DR("Cantidad inicial de producto para precio")
                End If

                If IsNumeric(DR("Cantidad final de producto para precio")) Then
                    cCantiDR_Final = DR("Cantidad final de producto para precio")
                End If

                'Si las claves de cantidades son mayores a cero...
                If cCantiDR_Inicio > 0.000 And cCantiDR_Final > 0.000 Then
                    'Si la cantidad del renglón está dentro del rango de la cantidad de la venta...
                    If Cantidad >= cCantiDR_Inicio And Cantidad <= cCantiDR_Final Then
                        ListaDePrecios = cLista
                    End If
                End If

                TrabajarPrecios(dsInformacion, Tabla, RegAct, Cantidad, cPrecUni, cImpRetPU, cImpTraPU, cPrecUniSI, cTotaGloSI, cTotaGlo, cDescuento, cImDesc, ImpRetDR, ImpTraDR, DetImpRet, DetImpTra, cAportExcenta, ValorEnPuntos)

                ' The array grows before the price check. A rejected row leaves the new column
                ' empty, and the next accepted row fills that same column because NumRegs has not
                ' advanced. The final resize removes any unused column.
                ReDim Preserve Precio(17, NumRegs)
                If cPrecUni > 0.00 Then
                    ImpPrecPorUnidad = cPrecUni
                    ImpImpRetPU = cImpRetPU
                    ImpImpTraPU = cImpTraPU
                    ImpPrecPorUnidadSI = cPrecUniSI
                    ImpTotalGlobalSI = cTotaGloSI
                    ImpTotalGlobal = cTotaGlo
                    ImpDescuento = cDescuento
                    ImpImporteDescontado = cImDesc
                    ImpRetG = ImpRetDR
                    ImpTraG = ImpTraDR
                    ImpAportacionExcenta = cAportExcenta
                    ' TrabajarPrecios always returns ValorEnPuntos as 0, so this product and the
                    ' stored points are 0.
                    ValorEnPuntos = ValorEnPuntos * Cantidad

                    ' Quantities above 0 and up to 0.999 get a fraction prefix. For example, 0.5
                    ' units at 104.40 with a total of 52.20 read "PRECIO POR FRACCION--> Precio
                    ' por unidad: [104.40]     A pagar: $52.20". This is the text
                    ' KeyPressEnCboPrecio parses.
                    Descripcion = IIf(Cantidad > 0 And Cantidad <= 0.999, "PRECIO POR FRACCION--> ", "")
                    Descripcion = Descripcion & "Precio por unidad: [" & Format(ImpPrecPorUnidad, "###,###,##0.00") & "]" & Space(5)
                    Descripcion = Descripcion & "A pagar: $" & Format(ImpTotalGlobal, "###,###,##0.00")
                    Precio(2, NumRegs) = Descripcion
                    Precio(3, NumRegs) = ImpPrecPorUnidad
                    '
                    Precio(4, NumRegs) = ImpImpRetPU
                    Precio(5, NumRegs) = ImpImpTraPU
                    '
                    Precio(6, NumRegs) = ImpPrecPorUnidadSI
                    Precio(7, NumRegs) = ImpTotalGlobalSI
                    Precio(8, NumRegs) = ImpTotalGlobal
                    Precio(9, NumRegs) = ImpDescuento
                    Precio(10, NumRegs) = ImpImporteDescontado
                    '
                    Precio(11, NumRegs) = ImpRetG
                    Precio(12, NumRegs) = ImpTraG
                    '
                    Precio(13, NumRegs) = DetImpRet
                    Precio(14, NumRegs) = DetImpTra
                    '
                    Precio(15, NumRegs) = ImpAportacionExcenta
                    Precio(16, NumRegs) = ValorEnPuntos
                    Precio(0, NumRegs) = ValorSignificativo
                    Precio(1, NumRegs) = cLista

                    NumRegs += 1
                End If
                RegAct += 1
            Next
            'Se obtiene el precio segun el Tipo de Moneda.
        ElseIf TipoDeProceso = 1 Then
            Dim cLista As Integer = 0
            Dim cPrecUni As Decimal = 0.00
            Dim cPrecUniSI As Decimal = 0.00
            Dim cTotaGloSI As Decimal = 0.00
            Dim cTotaGlo As Decimal = 0.00
            Dim cDescuento As Decimal = 0.00
            Dim cImDesc As Decimal = 0.00
            Dim cImpRetPU As Decimal = 0.00
            Dim cImpTraPU As Decimal = 0.00
            'Los rets y los tras
            Dim ImpRetDR As Decimal = 0.00
            Dim ImpTraDR As Decimal = 0.00

            Dim cAportExcenta As Decimal = 0.00
            cLista = dsInformacion.Tables(Tabla).Rows(0)("Lista")

            TrabajarPrecios(dsInformacion, Tabla, 0, Cantidad, cPrecUni, cImpRetPU, cImpTraPU, cPrecUniSI, cTotaGloSI, cTotaGlo, cDescuento, cImDesc, ImpRetDR, ImpTraDR, DetImpRet, DetImpTra, cAportExcenta, ValorEnPuntos)

            ReDim Preserve Precio(17, NumRegs)

            If cPrecUni > 0.00 Then
                ImpPrecPorUnidad = cPrecUni
                ImpImpRetPU = cImpRetPU
                ImpImpTraPU = cImpTraPU
                ImpPrecPorUnidadSI = cPrecUniSI
                ImpTotalGlobalSI = cTotaGloSI
                ImpTotalGlobal = cTotaGlo
                ImpDescuento = cDescuento
                ImpImporteDescontado = cImDesc
                ImpRetG = ImpRetDR
                ImpTraG = ImpTraDR

                ImpAportacionExcenta = cAportExcenta
                ValorEnPuntos = ValorEnPuntos * Cantidad

                Precio(2, NumRegs) = Descripcion
                Precio(3, NumRegs) = ImpPrecPorUnidad
                '
                Precio(4, NumRegs) = ImpImpRetPU
                Precio(5, NumRegs) = ImpImpTraPU
                '
                Precio(6, NumRegs) = ImpPrecPorUnidadSI
                Precio(7, NumRegs) = ImpTotalGlobalSI
                Precio(8, NumRegs) = ImpTotalGlobal
                Precio(9, NumRegs) = ImpDescuento
                Precio(10, NumRegs) = ImpImporteDescontado
                '
                Precio(11, NumRegs) = ImpRetG
                Precio(12, NumRegs) = ImpTraG
                '
                Precio(13, NumRegs) = DetImpRet
                Precio(14, NumRegs) = DetImpTra
                '
                Precio(15, NumRegs) = ImpAportacionExcenta
                Precio(16, NumRegs) = ValorEnPuntos
                Precio(0, NumRegs) = ValorSignificativo
                Precio(1, NumRegs) = cLista
                NumRegs += 1
            End If
        End If

        ' Trims the array to the NumRegs accepted columns. With none accepted, the second
        ' dimension becomes empty, which callers see as a combo with no options.
        ReDim Preserve Precio(17, NumRegs - 1)
        Return Precio
    End Function
    ''' <summary>
    ''' Computes one price list row's figures for a quantity. Prices in Tabla already include
    ''' transferred tax, which is worked out backwards. Example with a price of 116, a 10% discount
    ''' in force, quantity 2 and one 16% transferred tax: the unit price becomes 104.4 and the total
    ''' 208.8. The discounted amount is 23.2, the unit price before tax 90 and the per-unit tax
    ''' 14.4. The total before tax is 180 and the total transferred tax 28.8. Every output is
    ''' rounded to six decimals.
    ''' </summary>
    Private Sub TrabajarPrecios(ByVal dsInformacion As DataSet, _
                                ByVal Tabla As String, _
                                ByVal Registro As Integer, _
                                ByVal Cantidad As Decimal, _
                                ByRef PrecioPorUnidad As Decimal, _
                                ByRef ImpRetPU As Decimal, _
                                ByRef ImpTraPU As Decimal, _
                                ByRef PrecioDeVentaSI As Decimal, _
                                ByRef TotalGlobalSI As Decimal, _
                                ByRef TotalGlobal As Decimal, _
                                ByRef Descuento As Decimal, _
                                ByRef ImporteDescontado As Decimal, _
                                ByRef ImpuestosRetenidos As Decimal, _
                                ByRef ImpuestosTrasladados As Decimal, _
                                ByRef DetImpRet(,) As Object, _
                                ByRef DetImpTra(,) As Object, _
                                ByRef AportacionExcenta As Decimal, _
                                ByRef ValorEnPuntos As Decimal)
        Dim cCantidad As Decimal = 0.00
        Dim PU As Decimal = 0.00
        Dim PUAux As Decimal = 0.00
        Dim PSI As Decimal = 0.00
        Dim PTV As Decimal = 0.00
        Dim PTG As Decimal = 0.00
        Dim IPU As Decimal = 0.00
        Dim ITU As Decimal = 0.00
        Dim IT As Decimal = 0.00
        Dim cDescuento As Decimal = 0.00
        Dim cImporteDescontado As Decimal = 0.00
        Dim vigenciaInicial As Date = Nothing
        Dim vigenciaFinal As Date = Nothing
        Dim acumuladorIT As Decimal = 0.00
        Dim cRetenciones As Decimal = 0.00
        Dim DetImpRet2(,) As Object = Nothing
        Dim DetImpTra2(,) As Object = Nothing
        Dim cAportacionExcenta As Decimal = 0.00
        Dim cValorEnPuntos As Decimal = 0.00
        'cDetImpTra
        Dim NomImp As String = ""
        Dim TipImp As String = ""
        Dim TasaImp As Decimal = 0.00
        Dim FijoImp As Decimal = 0.00
        Dim CveImp As String = ""
        Dim PorcImp As Integer = 0

        ' Both detail arrays start with one column of five entries: name, rate, amount, tax key
        ' and percentage.
        ReDim DetImpRet2(4, 0)
        ReDim DetImpTra2(4, 0)

        ' A non-numeric price or discount counts as 0, and a price of 0 makes
        ' ArmaEstructuraParaMostrarPrecioDeVenta drop the row.
        If IsNumeric(dsInformacion.Tables(Tabla).Rows(Registro)("Precio de venta")) Then
            PU = dsInformacion.Tables(Tabla).Rows(Registro)("Precio de venta")
        End If
        PUAux = PU

        If IsNumeric(Cantidad) Then
            cCantidad = Cantidad
        End If
        If IsNumeric(dsInformacion.Tables(Tabla).Rows(Registro)("Descuento")) Then
            cDescuento = dsInformacion.Tables(Tabla).Rows(Registro)("Descuento")
        End If

        'Se procesa el descuento del cliente...
        If cDescuento > 0 Then
            If IsDate(dsInformacion.Tables(Tabla).Rows(Registro)("Vigencia desde")) Then vigenciaInicial = dsInformacion.Tables(Tabla).Rows(Registro)("Vigencia desde")
            If IsDate(dsInformacion.Tables(Tabla).Rows(Registro)("Vigencia hasta")) Then vigenciaFinal = dsInformacion.Tables(Tabla).Rows(Registro)("Vigencia hasta")

            If Now >= vigenciaInicial And Now <= vigenciaFinal Then
                ' Example: 116 at 10% gives 11.6 off per unit and a unit price of 104.4. For 2
                ' units the line total is 208.8, and the discounted amount is then scaled to 23.2
                ' for the whole line.
                cImporteDescontado = PU * (cDescuento / 100)
                PU = PU - cImporteDescontado
                PTG = PU * cCantidad
                cImporteDescontado = cImporteDescontado * cCantidad
            Else
                PTG = PU * cCantidad
            End If
        Else
            PTG = PU * cCantidad
        End If

        PTV = PUAux * cCantidad

        ' Only tax rows whose Lista matches this price row's Lista are used. Fields that are blank
        ' or non-numeric keep the value read from the previous matching tax row.
        If dsInformacion.Tables("Impuestos").Rows.Count > 0 Then
            Dim RegAct As Integer = 0
            Dim DR As System.Data.DataRow

            For Each DR In dsInformacion.Tables("Impuestos").Rows
                If DR("Lista") = dsInformacion.Tables(Tabla).Rows(Registro)("Lista") Then

                    If Len(DR("Tipo de impuesto").ToString.Trim) > 0 Then TipImp = DR("Tipo de impuesto").ToString.Trim
                    If Len(DR("Impuesto").ToString.Trim) > 0 Then NomImp = DR("Impuesto").ToString.Trim
                    If IsNumeric(DR("Tasa")) Then TasaImp = DR("Tasa")
                    If IsNumeric(DR("Impuesto fijo")) Then FijoImp = DR("Impuesto fijo")
                    If Len(DR("ClaveImpuesto").ToString.Trim) > 0 Then CveImp = DR("ClaveImpuesto").ToString.Trim
                    If IsNumeric(DR("Porcentaje")) Then PorcImp = DR("Porcentaje")

                    ' A withheld tax uses the fixed amount, not the rate. It adds to the per-unit
                    ' withheld figure and, multiplied by the quantity, to the total withheld.
                    If TipImp = "R" Then 'T=Traslados   R=Retenciones
                        IPU += FijoImp
                        cRetenciones += FijoImp * cCantidad

                    ElseIf TipImp = "T" Then
                        ' The price is treated as tax-inclusive. The total before tax is the line
                        ' total divided by 1 plus the rate, and the tax is the difference.
                        ' Example: 208.8 / 1.16 = 180 and 208.8 - 180 = 28.8. Per unit, 104.4 /
                        ' 1.16 = 90 and 90 × 0.16 = 14.4. Each value is rounded to six decimals
                        ' and added to a running sum across the matching transferred-tax rows.
                        ITU += System.Math.Round((PU * cCantidad) / (1 + (TasaImp / 100)), 6)
                        acumuladorIT += System.Math.Round(PTG - ITU, 6)
                        PSI += System.Math.Round(PU / (1 + (TasaImp / 100)), 6)
                        IT += System.Math.Round(PSI * (TasaImp / 100), 6)

                        ' One detail column is added for each transferred tax. Its amount entry
                        ' holds the running transferred-tax sum at that point, so for a single tax
                        ' it equals the line's tax, 28.8 in the example.
                        ReDim Preserve DetImpTra2(4, RegAct)
                        DetImpTra2(0, RegAct) = NomImp
                        DetImpTra2(1, RegAct) = TasaImp
                        DetImpTra2(2, RegAct) = acumuladorIT
                        DetImpTra2(3, RegAct) = CveImp
                        DetImpTra2(4, RegAct) = PorcImp
                        RegAct += 1
                    End If
                End If
            Next
        Else
            ' With an empty Impuestos table the price is taken as tax-free. The price before tax
            ' equals the price, the total before tax equals the line total, and the detail holds
            ' one placeholder column with blank and zero entries.
            PSI = PU
            ITU = PTG
            DetImpTra2(0, 0) = ""
            DetImpTra2(1, 0) = 0
            DetImpTra2(2, 0) = 0
            DetImpTra2(3, 0) = ""
            DetImpTra2(4, 0) = 0
        End If

        'Si hay información en el campo de aportación libre, se completa la variable
        If IsNumeric(dsInformacion.Tables(Tabla).Rows(Registro)("Aportacion libre")) Then
            cAportacionExcenta = dsInformacion.Tables(Tabla).Rows(Registro)("Aportacion libre")
        End If

        PrecioPorUnidad = System.Math.Round(PU, 6)
        ImpRetPU = System.Math.Round(IPU, 6)
        ImpTraPU = System.Math.Round(IT, 6)
        PrecioDeVentaSI = System.Math.Round(PSI, 6)
        TotalGlobalSI = System.Math.Round(ITU, 6)
        TotalGlobal = System.Math.Round(PTG, 6)
        Descuento = System.Math.Round(cDescuento, 6)
        ImporteDescontado = System.Math.Round(cImporteDescontado, 6)
        ImpuestosRetenidos = System.Math.Round(cRetenciones, 6)
        ImpuestosTrasladados = System.Math.Round(acumuladorIT, 6)
        DetImpRet = DetImpRet2
        DetImpTra = DetImpTra2
        AportacionExcenta = System.Math.Round(cAportacionExcenta, 6)
        ValorEnPuntos = 0.00 'Esta instrucción esta bajo consideración, ya que, no estoy manejando este concepto.

    End Sub
    ''' <summary>
    ''' Takes grid row NumeroDeRegistro back out of the summary totals, undoing
    ''' AcumulaImportesEnTotales. The cells are read as Decimal from their display strings. When
    ''' column 19 holds a money row, the discount, tax, contribution, total and subtotal boxes are
    ''' reduced. Otherwise only the points total is reduced, by the row's total.
    ''' </summary>
    Public Sub ObtenerLosValoresGuardadosYRestarlos(ByVal NumeroDeRegistro As Integer, _
                                                    ByVal dgvCaja As DataGridView, _
                                                    ByRef txtDescuentoPorCliente As TextBox, _
                                                    ByRef txtImpuestos As TextBox, _
                                                    ByRef txtAportacionExcenta As TextBox, _
                                                    ByRef txtTotalAPagar As TextBox, _
                                                    ByRef txtSubTotal As TextBox, _
                                                    ByRef txtTotalEnPuntos As TextBox)
        Dim cSubTotal As Decimal = 0.00
        Dim cTotalAPagar As Decimal = 0.00
        Dim cDescuentoPorCliente As Decimal = 0.00
        Dim cImpuestosTotales As Decimal = 0.00
        Dim cImpuestosRetenidos As Decimal = 0.00
        Dim cImpuestosTrasladados As Decimal = 0.00
        Dim cAportacionExcenta As Decimal = 0.00
        Dim cEsDeCaja As Boolean = True

        cSubTotal = dgvCaja.Item(11, NumeroDeRegistro).Value 'PrecioGlobal
        cTotalAPagar = dgvCaja.Item(12, NumeroDeRegistro).Value 'TotalGlobal
        ' The discount cell ends with "%", which is removed before conversion. Only the discounted
        ' amount in column 14 changes the discount box.
        cDescuentoPorCliente = Replace(dgvCaja.Item(13, NumeroDeRegistro).Value, "%", "") 'Descuento
        cImpuestosTotales = dgvCaja.Item(14, NumeroDeRegistro).Value 'ImporteDescontado
        cImpuestosRetenidos = dgvCaja.Item(16, NumeroDeRegistro).Value 'ImpuestosRetenidos
        cImpuestosTrasladados = dgvCaja.Item(17, NumeroDeRegistro).Value 'ImpuestosTrasladados
        cAportacionExcenta = dgvCaja.Item(18, NumeroDeRegistro).Value 'AportacionExcenta
        ' Column 19 holds ValorSignificativo as 1 or 0, which converts to True or False and picks
        ' which totals are reduced.
        cEsDeCaja = dgvCaja.Item(19, NumeroDeRegistro).Value 'ValorSignificativo

        If cEsDeCaja = True Then
            txtDescuentoPorCliente.Text = Format(CDec(txtDescuentoPorCliente.Text) - cImpuestosTotales, "#,###,##0.000000")
            ' Taxes are reversed as minus transferred plus withheld. For example, a row with 28.8
            ' transferred and 0 withheld lowers the tax box by 28.8.
            txtImpuestos.Text = Format((CDec(txtImpuestos.Text) - cImpuestosTrasladados) + cImpuestosRetenidos, "#,###,##0.000000")
            txtAportacionExcenta.Text = Format(CDec(txtAportacionExcenta.Text) - cAportacionExcenta, "#,###,##0.000000")
            txtTotalAPagar.Text = Format(CDec(txtTotalAPagar.Text) - cTotalAPagar, "#,###,##0.000000")
            txtSubTotal.Text = Format(CDec(txtSubTotal.Text) - cSubTotal, "##,###,##0.000000")
        Else
            ' For rows outside the money totals, the row's total in column 12 is taken from the
            ' points total instead.
            txtTotalEnPuntos.Text = Format(CDec(txtTotalEnPuntos.Text) - cTotalAPagar, "#,###,##0.000000")
        End If
    End Sub
End Module
