''' <summary>
''' Completes the CFDI data of an invoice before the sale is billed. The caller sets Servidor,
''' BaseDeDatos and Almacen, and may also set Cliente, then shows the form and reads TipoDeRelacion,
''' UUIDRelacionados, UsoCFDI and Respuesta after it hides. A customer can come from the Cliente
''' property, the search button or a typed number plus Enter. Each path runs
''' BuscarInformacionDelCliente, whose ByRef outputs fill the name box and the fields, and then
''' LlenarCombos fills the relation-type and CFDI-use combos from a SAT catalog chosen by the
''' customer's person type. Choosing a relation type unlocks the grid, which btnAgregarUUID fills
''' from a UUID selector and the delete column trims. btnIr validates the customer, the relation and
''' the use, packs the grid into an array and hides the form instead of closing it, so the results
''' stay readable.
''' </summary>
Public Class frmComplementarFactura
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
    Private pAlmacen As Integer = 0
    Private pCliente As Integer = 0
    Private pTipoDeRelacion As String = ""
    ''' <summary>
    ''' Filled only by btnIr with a 4-by-n array: for grid row i, rows 0 to 3 hold warehouse, cash
    ''' register, operation and UUID. It stays Nothing until a relation type is accepted.
    ''' </summary>
    Private pUUIDRelacionados As Object(,)
    Private pUsoCFDI As String = ""
    ''' <summary>
    ''' Set True by btnIr once a CFDI use is given; the caller reads it through Respuesta.
    ''' </summary>
    Private pRespuesta As Boolean = False
    ''' <summary>
    ''' Column indexes of dgvUUIDRelacionados. btnAgregarUUID, the delete handler and btnIr all
    ''' address cells through these, so they must follow the grid's column order.
    ''' </summary>
    Private Const dgv_Almacen = 0
    Private Const dgv_Caja = 1
    Private Const dgv_Operacion = 2
    Private Const dgv_UUID = 3
    Private Const dgv_Borrar = 4
    Private Const dgv_Columnas As Integer = 5
    ''' <summary>
    ''' Catalog dataset loaded by LlenarCombos; the code reads its tables TipoDeRelacionSAT and
    ''' UsoCFDISAT.
    ''' </summary>
    Private dsSAT As DataSet = Nothing
    ''' <summary>
    ''' Generic customer of the warehouse, read in Load. btnIr refuses it whenever it is above 0.
    ''' </summary>
    Private ClienteGenerico As Integer = 0
    Private ClienteCargado As Boolean = False
    ''' <summary>
    ''' Passed ByVal into BuscarInformacionDelCliente; when False, the points outputs come back as
    ''' 0.
    ''' </summary>
    Private ManejaSistemaDePuntos As Boolean
    Private LimiteDeCredito As Decimal = 0
    Private Disponible As Decimal = 0
    Private PersonaFoM As String = ""
    Private usoCFDIxCliente As String = ""
    Private FacturarModoPrueba As Integer = 0
    Private Addenda As String = ""
    Private Lista As String = ""
    Private Empresa As String = ""
    Private PuntosAcumulados As String = ""
    Private PuntosXVenta As String = ""
    Private PuntosXVenta1 As String = ""
    ''' <summary>
    ''' Code of the chosen relation type, cached by cboTipoDeRelacion_SelectedIndexChanged.
    ''' </summary>
    Private TDR As String = Nothing

    ''' <summary>
    ''' Parallel arrays from the UUID selector: index i of each array describes the same CFDI.
    ''' </summary>
    Private ArrAlm As Integer() = Nothing
    Private ArrCja As Integer() = Nothing
    Private ArrOpe As Object() = Nothing
    Private ArrUUID As String() = Nothing
    Private ArrRelacionados As Object(,)
    ''' <summary>
    ''' Codes behind the items of cboTipoDeRelacion and cboUsoCFDI. They are read at the combo's
    ''' SelectedIndex, so each array must stay aligned with its combo's item order.
    ''' </summary>
    Private ArrTDR As Object() = Nothing
    Private ArrUSO As String() = Nothing
    Private ArrPredefinido As Boolean() = Nothing


    Private oMantClientes As New evdeRia.clsMantClientes
    Private oConsSAT As New evdeRia.clsConsCatSAT
    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    Private oMantAlmacen As New evdeRia.clsMantAlmacenes

    ''' <summary>
    ''' Servidor and BaseDeDatos must be set before Cliente, because its setter queries the database
    ''' at once, and before the form loads.
    ''' </summary>
    Public WriteOnly Property Servidor() As String
        Set(ByVal value As String)
            pServidor = value
        End Set
    End Property
    Public WriteOnly Property BaseDeDatos() As String
        Set(ByVal value As String)
            pBaseDeDatos = value
        End Set
    End Property
    ''' <summary>
    ''' Must be above 0 before Load runs; otherwise Load reports the missing parameter and hides the
    ''' form.
    ''' </summary>
    Public WriteOnly Property Almacen() As Integer
        Set(ByVal value As Integer)
            pAlmacen = value
        End Set
    End Property
    Public WriteOnly Property Cliente() As Integer
        Set(ByVal value As Integer)
            pCliente = value
            If pCliente > 0 Then
                ' Setting a nonzero number fires txtCliente_TextChanged, which leaves the name box
                ' untouched in that case.
                txtCliente.Text = pCliente
                Dim ttTexto As String = ""


                ' The ByRef Text arguments are written back to the controls when the call returns.
                ' The new name fires txtNombreDelCliente_TextChanged, which clears both combos, so
                ' LlenarCombos must come after it to refill them and preselect the use.
                BuscarInformacionDelCliente(pBaseDeDatos, pServidor, CInt(txtCliente.Text), ManejaSistemaDePuntos, LimiteDeCredito, Disponible, txtAlarma.Text, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, txtNombreDelCliente.Text, Lista, Empresa, ttTexto, PuntosAcumulados, PuntosXVenta, PuntosXVenta1)
                LlenarCombos()
                AsignaToolTipAControl(txtNombreDelCliente, ttTexto, ttCotizacion, 8000)
                ' A customer supplied by the caller is locked, so typing and searching are
                ' disabled.
                txtCliente.Enabled = False
                btnBuscarCliente.Enabled = False
            Else
                ' A value of 0 or below unlocks the customer entry and blanks it.
                txtCliente.Enabled = True
                btnBuscarCliente.Enabled = True
                txtCliente.Text = ""
                txtNombreDelCliente.Text = ""
            End If
        End Set
    End Property
    Public ReadOnly Property TipoDeRelacion() As String
        Get
            Return pTipoDeRelacion
        End Get
    End Property
    ''' <summary>
    ''' Returns the Object(,) typed as Object; it is Nothing unless btnIr packed a relation.
    ''' </summary>
    Public ReadOnly Property UUIDRelacionados() As Object
        Get
            Return pUUIDRelacionados
        End Get
    End Property
    Public ReadOnly Property UsoCFDI() As String
        Get
            Return pUsoCFDI
        End Get
    End Property
    Public ReadOnly Property Respuesta() As Boolean
        Get
            Return pRespuesta
        End Get
    End Property
    Private Sub btnAgregarUUID_Click(sender As Object, e As EventArgs) Handles btnAgregarUUID.Click
        ' The selector receives the current pCliente as receptor, which the Cliente property, the
        ' search or Enter in txtCliente sets.
        Dim oUUIDs As New clsUUIDEmisorCliente.clsUUIDEmisorCliente
        oUUIDs.Servidor = pServidor
        oUUIDs.BaseDeDatos = pBaseDeDatos
        oUUIDs.Receptor = pCliente
        oUUIDs.SeleccionarUUIDs()
        ' When the selection is cancelled, the grid keeps its current rows.
        If oUUIDs.Resultado = True Then
            ArrAlm = oUUIDs.ArrAlmacen
            ArrCja = oUUIDs.ArrCaja
            ArrOpe = oUUIDs.ArrOperacion
            ArrUUID = oUUIDs.ArrUUID
            ' A new selection replaces the grid contents instead of adding to them.
            dgvUUIDRelacionados.Rows.Clear()
            Dim x As Integer = 0
            If Not IsNothing(ArrUUID) Then
                For i = 0 To UBound(ArrUUID)
                    ' In a VB string comparison, Nothing and empty UUIDs are not greater than "",
                    ' so they add no row; the grid can end up shorter than the arrays.
                    If ArrUUID(i) > "" Then
                        dgvUUIDRelacionados.Rows.Add()
                        x = dgvUUIDRelacionados.Rows.Count - 1
                        dgvUUIDRelacionados(dgv_Almacen, x).Value = ArrAlm(i)
                        dgvUUIDRelacionados(dgv_Caja, x).Value = ArrCja(i)
                        dgvUUIDRelacionados(dgv_Operacion, x).Value = ArrOpe(i)
                        dgvUUIDRelacionados(dgv_UUID, x).Value = ArrUUID(i)
                        dgvUUIDRelacionados(dgv_Borrar, x).Value = ""
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Borrar button of a row takes that UUID off the list once the user confirms, as in
    ''' ucSeleccionDeImpresion; the row shows red while the question is open.
    ''' </summary>
    Private Sub dgvUUIDRelacionados_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvUUIDRelacionados.CellClick
        ' Clicks on other columns and on the header row (RowIndex -1) are ignored.
        If e.ColumnIndex <> dgv_Borrar OrElse e.RowIndex < 0 Then Exit Sub
        With dgvUUIDRelacionados
            For Cont As Integer = 0 To .Rows(e.RowIndex).Cells.Count - 1
                .Item(Cont, e.RowIndex).Style.BackColor = Color.Red
                .Item(Cont, e.RowIndex).Style.ForeColor = Color.Yellow
            Next
            ' DefaultButton2 makes No the default answer, so pressing Enter keeps the row.
            If MsgBox("El UUID: [" & .Item(dgv_UUID, e.RowIndex).Value & "] será borrado de la lista, desea continuar.?",
                      MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "BORRAR UUID") = MsgBoxResult.No Then
                For Cont As Integer = 0 To .Rows(e.RowIndex).Cells.Count - 1
                    .Item(Cont, e.RowIndex).Style.BackColor = Color.Empty
                    .Item(Cont, e.RowIndex).Style.ForeColor = Color.Black
                Next
            Else
                .Rows.RemoveAt(e.RowIndex)
            End If
        End With
    End Sub

    Private Sub btnBorrarTipoDeRelacion_Click(sender As Object, e As EventArgs) Handles btnBorrarTipoDeRelacion.Click
        ' Clearing the index fires cboTipoDeRelacion_SelectedIndexChanged, which disables the
        ' relation controls and empties the grid.
        cboTipoDeRelacion.SelectedIndex = -1
    End Sub

    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        Cursor = Cursors.WaitCursor
        ' The customer's own use comes back in usoCFDIxCliente, which LlenarCombos preselects.
        ClicEnBtnBuscarCliente(pBaseDeDatos, pServidor, LimiteDeCredito, Disponible, txtCliente, txtNombreDelCliente, txtAlarma, ttCotizacion, PersonaFoM, usoCFDIxCliente)
        ' The name is non-empty only when the lookup found the customer, so the combos are not
        ' refilled after a cancelled search.
        If txtNombreDelCliente.Text > "" Then
            LlenarCombos()
            HabilitaDeshabilitaControles(True)
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub btnIr_Click(sender As Object, e As EventArgs) Handles btnIr.Click
        Dim xCliente As Integer = 0

        ' Text that is not numeric counts as customer 0 and is rejected below.
        If IsNumeric(txtCliente.Text) Then
            xCliente = CInt(txtCliente.Text.Trim)
        End If
        If xCliente = 0 Then
            MsgBox("No se permite Cliente en 0 para facturar.", MsgBoxStyle.Exclamation, "CLIENTE NO VALIDO")
            Exit Sub
        ElseIf ClienteGenerico > 0 Then
            If xCliente = ClienteGenerico Then
                MsgBox("No se permite Cliente Generico para facturar.", MsgBoxStyle.Exclamation, "CLIENTE NO VALIDO")
                Exit Sub
            End If
        End If


        ' A relation is optional, but once a type is chosen at least one related UUID row is
        ' required.
        If cboTipoDeRelacion.Text.Trim > "" Then
            If dgvUUIDRelacionados.Rows.Count = 0 Then
                MsgBox("Debe especificar los CFDI afectados por el tipo de relacion, o dejar en blanco la seleccion de tipo de relacion.", MsgBoxStyle.Critical, "TIPO DE RELACION")
                cboTipoDeRelacion.Select()
                cboTipoDeRelacion.Focus()
                Exit Sub
            Else
                ' This is the code at the combo's index, not the description the combo shows.
                pTipoDeRelacion = ArrTDR(cboTipoDeRelacion.SelectedIndex)
                If TipoDeRelacion > "" Then
                    ' Three grid rows, for example, give ArrRelacionados(3, 2): four values for
                    ' each of columns 0 to 2.
                    ReDim ArrRelacionados(3, dgvUUIDRelacionados.Rows.Count - 1)
                    For i = 0 To dgvUUIDRelacionados.Rows.Count - 1
                        ' A row with an empty UUID leaves its column as Nothing, while the array
                        ' keeps its full size.
                        If dgvUUIDRelacionados(dgv_UUID, i).Value > "" Then
                            ArrRelacionados(0, i) = dgvUUIDRelacionados(dgv_Almacen, i).Value
                            ArrRelacionados(1, i) = dgvUUIDRelacionados(dgv_Caja, i).Value
                            ArrRelacionados(2, i) = dgvUUIDRelacionados(dgv_Operacion, i).Value
                            ArrRelacionados(3, i) = dgvUUIDRelacionados(dgv_UUID, i).Value
                        End If
                    Next
                    ' With no relation type chosen, pTipoDeRelacion and pUUIDRelacionados keep
                    ' their previous values, which start as "" and Nothing.
                    pUUIDRelacionados = ArrRelacionados
                End If

            End If
        End If

        If cboUsoCFDI.Text.Trim > "" Then
            ' Respuesta is set before the lookup. If ArrUSO(SelectedIndex) throws, for example at
            ' index -1 for typed text that matches no item, the exception is swallowed and
            ' pUsoCFDI keeps its previous value.
            pRespuesta = True
            Try
                pUsoCFDI = ArrUSO(cboUsoCFDI.SelectedIndex)
            Catch ex As Exception

            End Try
        Else
            MsgBox("Debe especificar cual será el uso que se le dé al CFDI", MsgBoxStyle.Critical, "USO DEL CFDI")
            cboUsoCFDI.Focus()
            Exit Sub
        End If
        ' "A" marks acceptance, while Load sets "S". Hiding keeps the form and its properties
        ' alive for the caller to read.
        txtSalir.Text = "A"
        Me.Hide()
    End Sub

    Private Sub frmComplementarFactura_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim rdrAlmacen As SqlClient.SqlDataReader = Nothing
        Dim ClienteTecleado As Integer = 0
        txtSalir.Text = "S"
        If pAlmacen > 0 Then
            rdrAlmacen = oMantAlmacen.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
            ' Without a warehouse row, ClienteGenerico stays 0 and the generic-customer checks are
            ' off.
            If rdrAlmacen.HasRows Then
                rdrAlmacen.Read()
                ClienteGenerico = rdrAlmacen("ClienteGenerico")
            End If

            If IsNumeric(txtCliente.Text.Trim) Then
                ClienteTecleado = CInt(txtCliente.Text.Trim)
            End If

            ' txtCliente may already hold a number set by the Cliente property. For example, with
            ' generic customer 1 and "1" typed, the relation controls stay disabled and only the
            ' search is offered.
            If ClienteTecleado = 0 Or (ClienteTecleado = ClienteGenerico) Then
                HabilitaDeshabilitaControles(False)
                HabilitarDeshabilitarControlesRelacion(False)
                btnBuscarCliente.Enabled = True
            Else
                HabilitaDeshabilitaControles(True)
                HabilitarDeshabilitarControlesRelacion(False)
            End If
        Else
            MsgBox("No se ha pasado el parametro de Almacen. Notifique a su administrador de sistemas. PROCESO CANCELADO.", MsgBoxStyle.Exclamation, "PARAMETRO INVALIDO")
            Me.Hide()
        End If
    End Sub

    Private Sub cboTipoDeRelacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipoDeRelacion.SelectedIndexChanged
        ' Text becomes empty after SelectedIndex is set to -1, which leads to the branch that
        ' disables the controls and clears the grid.
        If cboTipoDeRelacion.Text.Trim > "" Then
            HabilitarDeshabilitarControlesRelacion(True)
            TDR = ArrTDR(cboTipoDeRelacion.SelectedIndex)
        Else
            HabilitarDeshabilitarControlesRelacion(False)
            dgvUUIDRelacionados.Rows.Clear()
        End If
    End Sub

    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
        Cursor = Cursors.WaitCursor
        TextChangedEnTxtCliente(txtCliente, txtNombreDelCliente, ClienteCargado)
        Cursor = Cursors.Default
    End Sub

    Private Sub txtNombreDelCliente_TextChanged(sender As Object, e As EventArgs) Handles txtNombreDelCliente.TextChanged
        ' Any change of customer name drops both selections, because the catalogs depend on the
        ' customer's person type; LlenarCombos refills them after a successful lookup.
        cboTipoDeRelacion.SelectedIndex = -1
        cboUsoCFDI.SelectedIndex = -1
        If Len(txtNombreDelCliente.Text.Trim) > 0 Then
            HabilitaDeshabilitaControles(True)
        Else
            HabilitaDeshabilitaControles(False)
            HabilitarDeshabilitarControlesRelacion(False)
        End If
    End Sub
#Region "Procedimientos Locales"
    Private Sub AsignaToolTipAControl(ByRef Objeto As Object, ByVal Texto As String, ByRef ttCotizacion As ToolTip, Optional ByVal Delay As Integer = 5000)
        ' AutoPopDelay is in milliseconds, so 8000 keeps the tooltip open for 8 seconds.
        ttCotizacion.AutoPopDelay = Delay
        ttCotizacion.SetToolTip(Objeto, Texto)
    End Sub

    Private Sub ClicEnBtnBuscarCliente(ByVal pBaseDeDatos As String, ByVal pServidor As String,
                                       ByRef LimiteDeCredito As Decimal, ByRef Disponible As Decimal,
                                       ByRef txtCliente As TextBox, ByRef txtNombreDelCliente As TextBox, ByRef txtAlarma As TextBox, ByRef ttToolTip As ToolTip, ByRef PersonaFoM As String, ByRef usoCFDIxCliente As String)
        ' The credit values are reset first, so a cancelled search leaves both at 0.
        LimiteDeCredito = 0
        Disponible = 0
        'Buscar Cliente
        Dim frmB As New frmBuscar
        With frmB
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI023CLI"
            .UcBuscar1.CampoLlave = "Cliente"
            .UcBuscar1.CampoDescripcion = "Nombre"
            .UcBuscar1.CampoFotografia = "Fotografia"
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = True
            .Visible = False
            .ShowDialog(Me)
            Try
                ' A NumeroDeRegistro that is 0 or not numeric means nothing was picked, and the
                ' boxes stay as they were.
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtCliente.Text = CStr(.UcBuscar1.NumeroDeRegistro)
                        ' Records the picked customer as the receptor that btnAgregarUUID passes
                        ' to the UUID selector.
                        pCliente = .UcBuscar1.NumeroDeRegistro
                        txtNombreDelCliente.Text = ""
                        Dim Alerta As String = ""
                        Dim ttTexto As String = ""
                        ' Here the local Alerta receives the Empresa output. The credit, person
                        ' type and use values reach the caller's variables through ByRef.
                        If BuscarInformacionDelCliente(pBaseDeDatos, pServidor, CInt(txtCliente.Text), ManejaSistemaDePuntos, LimiteDeCredito, Disponible, txtAlarma.Text, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, txtNombreDelCliente.Text, Lista, Alerta, ttTexto, PuntosAcumulados, PuntosXVenta, PuntosXVenta1) = True Then
                            LlenarCombos()
                            AsignaToolTipAControl(txtNombreDelCliente, ttTexto, ttToolTip, 8000)
                        Else
                            AsignaToolTipAControl(txtNombreDelCliente, "", ttToolTip, 5000)
                            ' Passing the controls' Text properties ByRef lets VB write the
                            ' cleared strings back to both boxes.
                            Call LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception during the lookup blanks both the number and the name.
                txtCliente.Text = ""
                txtNombreDelCliente.Text = ""
            End Try
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        frmB.Dispose()
    End Sub

    Private Sub HabilitaDeshabilitaControles(ByVal Habilitar As Boolean)
        cboTipoDeRelacion.Enabled = Habilitar
        dgvUUIDRelacionados.Enabled = Habilitar
        ' Only the relation combo and the grid follow the argument; the use combo and btnIr end up
        ' enabled either way.
        cboUsoCFDI.Enabled = True
        btnIr.Enabled = True
    End Sub

    Private Sub HabilitarDeshabilitarControlesRelacion(ByVal Habilitar As Boolean)
        btnBorrarTipoDeRelacion.Enabled = Habilitar
        btnAgregarUUID.Enabled = Habilitar
        ' The grid's Enabled state is shared with HabilitaDeshabilitaControles, so the last call
        ' wins; in Load, the False passed here after True leaves the grid disabled.
        dgvUUIDRelacionados.Enabled = Habilitar
    End Sub


    Private Sub LimpiarInformacionDelCliente(ByRef Cliente As String, ByRef NombreDelCliente As String)
        ' When the arguments are control Text properties passed ByRef, VB writes "" back to those
        ' controls.
        Cliente = ""
        NombreDelCliente = ""
    End Sub

    Private Sub LlenarCombos()
        ' The catalog depends on PersonaFoM, so a customer lookup must run before this.
        dsSAT = oConsSAT.DSConsUsoCFDIPersFoMyTDRVisibleEnCajas(pBaseDeDatos, pServidor, PersonaFoM)
        If Not IsNothing(dsSAT) Then
            ' If a table has no rows, its combo is not refilled and keeps any earlier items.
            If dsSAT.Tables("TipoDeRelacionSAT").Rows.Count > 0 Then
                LlenarComboTipoDeRelacion()
            End If
            If dsSAT.Tables("UsoCFDISAT").Rows.Count > 0 Then
                LlenarComboUsoCFDI()
                ' Preselects the customer's own use. Array.IndexOf returns -1 when the value is
                ' not found, which leaves the combo with no selection.
                Dim VarAux As Integer = Array.IndexOf(ArrUSO, usoCFDIxCliente)
                cboUsoCFDI.SelectedIndex = VarAux
            End If
        End If
    End Sub

    Private Sub LlenarComboTipoDeRelacion()
        oProcGenerales.LlenarComboLlaveAlfabeticaDS(cboTipoDeRelacion, ArrTDR, dsSAT, "TipoDeRelacionSAT", "TipoDeRelacion", "Descripcion")
    End Sub
    Private Sub LlenarComboUsoCFDI()
        oProcGenerales.LlenarComboLlaveAlfabeticaDS(cboUsoCFDI, ArrUSO, ArrPredefinido, dsSAT, "UsoCFDISAT", "UsoCFDI", "Descripcion")
    End Sub

    Private Sub TextChangedEnTxtCliente(ByVal txtCliente As TextBox, ByRef txtNombreDelCliente As TextBox, ByRef ClienteCargado As Boolean)
        ' Text that is not numeric, or a value of 0, clears the name, and the name's TextChanged
        ' handler then disables the combos. A nonzero number leaves the name for Enter or the
        ' search to fill.
        If IsNumeric(txtCliente.Text) = False Then
            txtNombreDelCliente.Text = ""
            ClienteCargado = False
        Else
            ' The string is compared numerically, so "0" and "00" both count as 0.
            If txtCliente.Text = 0 Then
                txtNombreDelCliente.Text = ""
                ClienteCargado = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the Cliente table has a row, and reports everything else through
    ''' ByRef outputs. Outputs whose tables are empty keep the values they came in with.
    ''' </summary>
    Private Function BuscarInformacionDelCliente(ByVal BaseDeDatos As String, ByVal Servidor As String, ByVal Cliente As Integer, ByVal ManejaSistemaDePuntos As Boolean, ByRef LimiteDeCredito As Decimal, ByRef Disponible As Decimal, ByRef Alerta As String, ByRef PersonaFoM As String, ByRef usoCFDIxCliente As String, ByRef FacturarModoPrueba As Integer, ByRef Addenda As String, Optional ByRef Nombre As String = "", Optional ByRef Lista As String = "", Optional ByRef Empresa As String = "", Optional ByRef Informacion As String = "", Optional ByRef PuntosAcumulados As String = "", Optional ByRef PuntosXVenta As String = "", Optional ByRef PuntosXVenta1 As String = "") As Boolean
        Dim Resultado As Boolean = False
        Dim dsCXC As DataSet
        Dim Cargos As Decimal = 0
        ' The dataset must contain the tables Saldo, Cliente and AddendasXCliente, which are read
        ' below.
        dsCXC = oMantClientes.DSInformacionGeneralCliente(BaseDeDatos, Servidor, Cliente)
        If dsCXC.Tables("Saldo").Rows.Count > 0 Then
            Dim Saldo As Decimal = 0
            Dim xSaldo As Decimal = 0
            Dim AdeudoExcedentePuntos As Decimal = 0
            ' Values that are not numeric stay 0, which turns the matching threshold check off.
            If IsNumeric(dsCXC.Tables("Saldo").Rows(0).Item("Saldo")) Then Saldo = CDec(dsCXC.Tables("Saldo").Rows(0).Item("Saldo"))
            If IsNumeric(dsCXC.Tables("Saldo").Rows(0).Item("Limite para notificacion de adeudo")) Then xSaldo = CDec(dsCXC.Tables("Saldo").Rows(0).Item("Limite para notificacion de adeudo"))
            If IsNumeric(dsCXC.Tables("Saldo").Rows(0).Item("Limite para negacion de credito")) Then AdeudoExcedentePuntos = CDec(dsCXC.Tables("Saldo").Rows(0).Item("Limite para negacion de credito"))
            ' "W" means no alert. "R" plus the balance means the balance reached the credit-denial
            ' limit; "Y" plus the balance means it reached only the notice limit. With limits of
            ' 500 and 1000, a balance of 1500 gives "R1500" and a balance of 700 gives "Y700".
            Alerta = "W"

            If Saldo > 0 Then
                If AdeudoExcedentePuntos > 0 Then
                    If Saldo >= AdeudoExcedentePuntos Then
                        Alerta = "R" & Saldo.ToString.Trim
                    End If
                End If

                If Alerta = "W" Then
                    If xSaldo > 0 Then
                        If Saldo >= xSaldo Then
                            Alerta = "Y" & Saldo.ToString.Trim
                        End If
                    End If
                End If
            End If
            ' Total Cobrado is used as the charges against credit; a value that is not numeric
            ' counts as 0.
            Cargos = CDec(IIf(IsNumeric(dsCXC.Tables("Saldo").Rows(0).Item("Total Cobrado")), dsCXC.Tables("Saldo").Rows(0).Item("Total Cobrado"), 0))
        End If

        If dsCXC.Tables("Cliente").Rows.Count > 0 Then
            Nombre = dsCXC.Tables("Cliente").Rows(0).Item("Nombre").ToString.Trim
            ' Builds the tooltip text. Available credit there is the limit minus Cargos, so 5000 -
            ' 1200 shows $3,800.00.
            Informacion = dsCXC.Tables("Cliente").Rows(0).Item("Nombre").ToString.Trim &
                vbCrLf & "R.F.C.:     " & dsCXC.Tables("Cliente").Rows(0).Item("RFC").ToString.Trim &
                vbCrLf & "Limite Cre: " & Format(dsCXC.Tables("Cliente").Rows(0).Item("Limite de credito"), "$###,###,###,##0.00") &
                vbCrLf & "Disponible: " & Format(dsCXC.Tables("Cliente").Rows(0).Item("Limite de credito") - Cargos, "$###,###,###,##0.00") &
                vbCrLf & "Domicilio:  " & dsCXC.Tables("Cliente").Rows(0).Item("Calle").ToString.Trim & " " & dsCXC.Tables("Cliente").Rows(0).Item("NoExterior").ToString.Trim & " " & dsCXC.Tables("Cliente").Rows(0).Item("NoInterior").ToString.Trim &
                vbCrLf & "Colonia:    " & dsCXC.Tables("Cliente").Rows(0).Item("NombreColonia").ToString.Trim &
                vbCrLf & "Localidad:  " & dsCXC.Tables("Cliente").Rows(0).Item("NombreLocalidad").ToString.Trim &
                vbCrLf & "Referencia: " & dsCXC.Tables("Cliente").Rows(0).Item("Referencia").ToString.Trim &
                vbCrLf & "Municipio:  " & dsCXC.Tables("Cliente").Rows(0).Item("NombreMunicipio").ToString.Trim &
                vbCrLf & "Estado:     " & dsCXC.Tables("Cliente").Rows(0).Item("NombreEstado").ToString.Trim &
                vbCrLf & "País:       " & dsCXC.Tables("Cliente").Rows(0).Item("NombrePais").ToString.Trim & " C.P.: " & dsCXC.Tables("Cliente").Rows(0).Item("CodigoPostal").ToString.Trim &
                vbCrLf & "Telefono:   " & dsCXC.Tables("Cliente").Rows(0).Item("Telefono").ToString.Trim & " Movil: " & dsCXC.Tables("Cliente").Rows(0).Item("Movil").ToString.Trim &
                vbCrLf & "e-mail:     " & dsCXC.Tables("Cliente").Rows(0).Item("e-mail1").ToString.Trim &
                vbCrLf & "e-mail:     " & dsCXC.Tables("Cliente").Rows(0).Item("e-mail2").ToString.Trim &
                vbCrLf & "PUNTOS:     " & Format(dsCXC.Tables("Cliente").Rows(0).Item("Puntos acumulados"), "###,###,###,##0.00") &
                vbCrLf & "Lista:      " & dsCXC.Tables("Cliente").Rows(0).Item("Lista de precios asignada").ToString.Trim &
                vbCrLf & "EMPRESA:    " & IIf(Len(dsCXC.Tables("Cliente").Rows(0).Item("Empresa").ToString.Trim) > 0, dsCXC.Tables("Cliente").Rows(0).Item("Empresa").ToString.Trim, "") & " " &
                IIf(Len(dsCXC.Tables("Cliente").Rows(0).Item("NombreEmpresa").ToString.Trim) > 0, dsCXC.Tables("Cliente").Rows(0).Item("NombreEmpresa").ToString.Trim, "")
            PersonaFoM = dsCXC.Tables("Cliente").Rows(0).Item("PersonaFisicaOMoral").ToString.Trim
            usoCFDIxCliente = dsCXC.Tables("Cliente").Rows(0).Item("UsoCFDI").ToString.Trim
            FacturarModoPrueba = 0
            ' A zero limit sets both outputs to 0, even when charges exist. Otherwise Disponible
            ' is the limit minus Cargos, as in the tooltip.
            If dsCXC.Tables("Cliente").Rows(0).Item("Limite de credito") = 0 Then
                Disponible = 0
                LimiteDeCredito = 0
            Else
                LimiteDeCredito = CDec(dsCXC.Tables("Cliente").Rows(0).Item("Limite de credito"))
                Disponible = CDec(dsCXC.Tables("Cliente").Rows(0).Item("Limite de credito") - Cargos)
            End If
            If ManejaSistemaDePuntos = True Then
                ' Points are copied only in the points mode; otherwise all three points outputs
                ' are forced to 0.
                PuntosAcumulados = dsCXC.Tables("Cliente").Rows(0).Item("Puntos acumulados")
            Else
                PuntosAcumulados = 0
                PuntosXVenta = 0
                PuntosXVenta1 = 0
            End If
            Resultado = True
        Else
            Resultado = False
        End If
        If dsCXC.Tables("AddendasXCliente").Rows.Count > 0 Then
            ' Only the first addenda row is used; with no rows, Addenda keeps its incoming value.
            Addenda = dsCXC.Tables("AddendasXCliente").Rows(0).Item("Addenda")
        End If
        Return Resultado
    End Function
#End Region
    Private Sub pbTipoDeRelacion_Click(sender As Object, e As EventArgs) Handles pbTipoDeRelacion.Click
        ' Shows a fixed help message only; it reads and changes no state.
        MsgBox("En caso de que la factura que se va a generar tenga relacion con facturas anteriores," &
               vbCrLf &
               "Especifique el tipo de relación y dé clic en el botón agregar [+]. " & vbCrLf & vbCrLf &
               "Seleccione y agregue las que correspondan." & vbCrLf &
               "entonces, a partir de ese dia, se contarán 15 dias de la quincena. " & vbCrLf &
               "Esto es: 23 DE NOVIEMBRE + 15 (Días) = 8 DE DICIEMBRE PARA SU ABONO.",
               MsgBoxStyle.Information,
               "USO DEL CAMPO [A PARTIR DE:]")
    End Sub

    Private Sub pbTipoDeRelacion_MouseHover(sender As Object, e As EventArgs) Handles pbTipoDeRelacion.MouseHover
        ' The hand cursor shows that the picture box can be clicked for help.
        Cursor = Cursors.Hand
    End Sub

    Private Sub pbTipoDeRelacion_MouseLeave(sender As Object, e As EventArgs) Handles pbTipoDeRelacion.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim Resultado As Boolean
        ' Enter runs the same lookup as the search, for the typed number.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If IsNumeric(txtCliente.Text) Then
                ' The name is cleared first, so a failed lookup leaves no name from an earlier
                ' customer.
                txtNombreDelCliente.Text = ""

                Dim Cliente As String = ""
                Dim Informacion As String = ""

                Resultado = BuscarInformacionDelCliente(pBaseDeDatos, pServidor, CInt(txtCliente.Text), ManejaSistemaDePuntos, LimiteDeCredito, Disponible, txtAlarma.Text, PersonaFoM, usoCFDIxCliente, FacturarModoPrueba, Addenda, txtNombreDelCliente.Text, Lista, Cliente, Informacion, PuntosAcumulados, PuntosXVenta, PuntosXVenta1)
                If Resultado = True Then
                    ' As the search does: the typed customer is the receptor when picking related UUIDs.
                    pCliente = CInt(txtCliente.Text)
                    LlenarCombos()
                Else
                    ' A failed lookup clears both boxes through ByRef copy-back, and that disables
                    ' the combos.
                    LimpiarInformacionDelCliente(txtCliente.Text, txtNombreDelCliente.Text)
                End If
            End If
        Else
            ' Other keys go through SoloNumeros as upper-cased character codes; a result of 0
            ' marks the key as handled, so it never reaches the box.
            Dim x As Short = Asc(UCase(e.KeyChar))
            x = oProcGenerales.SoloNumeros(x, True)
            If x = 0 Then
                e.Handled = True
            End If

        End If
    End Sub
End Class
