' Windows Forms user control for finding invoiced sales and reprinting either the invoice or the
' payment document of one instalment of a PPD sale. The host sets the write-only properties and
' then calls InicializarControl, which fills the warehouse combo and resets the inputs. Choosing a
' warehouse refills the till combo, and choosing a till sets Caja. btnBuscar fills dgvVentas. A
' Reimprimir click picks the report component from the version column; a VerPagos click on a PPD
' row loads the instalments and their complement UUIDs into dgvPagos. A reprint click in dgvPagos
' then relies on ClienteSeleccionado, CreditoSeleccionado and the row indexes recorded by the
' RowEnter handlers.
Imports System.Data.SqlClient

Public Class ucReimprimirFactura

#Region "Inicializacion de objetos de otros Namespaces"
    ''' <summary>
    ''' These objects are created once with the control and shared by every event handler; each
    ''' reader obtained from them is closed in the same method once it has been read.
    ''' </summary>
    Dim oMantGenerales As New evdeRia.clsMantGenerales
    Dim oConsAlmacenes As New evdeRia.clsMantAlmacenes
    Dim oConsCajas As New evdeRia.clsConsCajas
    Dim oMantOpCaja As New evdeRia.clsMantOpCaja
    Dim oMantCXC As New evdeRia.clsMantCXC
    Dim oMantExecutables As New evdeRia.clsMantExecutables
    Dim oProcGenerales As New clsProcGenerales.clsProcGenerales
    Dim oRptFact32 As New AviRptFact32.clsRptFact32
    ''' <summary>
    ''' The 3.3, 4.0 and PPD report objects are built with MostrarPDF set to True, while the 3.2
    ''' object keeps its default.
    ''' </summary>
    Dim oRptFact33 As New AviRptFact33.clsRptFact33 With {.MostrarPDF = True}
    Dim oRptFact40 As New aviRptFact40.clsRptFact40 With {.MostrarPDF = True}
    Dim oRptFact33PPD As New aviRptFact33PPD.clsRptFact33PPD With {.MostrarPDF = True}
    Dim oRptFact40PPD As New aviRptFact40PPD.clsRptFact40PPD With {.MostrarPDF = True}

#End Region

#Region "Version de la DLL"
    'Version             -Ver fecha           -Descripcion de la version
    '1.0.0.0             -26/Nov/2014         -Creacion y depuracion del modulo que permite la reimpresion de facturas
    '1.0.1.0             -20/Jul/2015         -Se modifican los procedimientos de reimpressión para que funcionen con la nueva estructura de archivos
    '                                         -Se cambian los formatos de registros del log interno
    '1.0.2.0             -29/Jul/2015         -Se agrega manejo de puntos por cliente
    '1.0.3.0             -03/Ago/2015         -Se agregan validaciones de caja dependiendo de como está el almacen si trabaja por cajas o no
    '                                         -Se cambio la forma de buscar cliente por telefono
    '1.0.4.0             -20/Nov/2015         -Se agrego el la querystring a la consulta de venta
    '1.0.5.0             -26/Ene/2015         -Se incluye la reimpresion de Facturas con complemento de pago
    '1.0.6.0             -14/Mar/2016         -Se incluye lo necesario para al cancelación de facturas con complemento de pago. Cuando se Ve por abonos se debe obtener el complemento de pago y agregarlo
    '2.0.8.0             -31/may/2018         -Se actualiza el nuevo esquema de facturas de Noviembre/2017
    '2.0.10.0            -25/Jul/2018         -Se agrega mensaje de abono pagado
    '2.0.10.1            -07/Mar/2019         -Se ajusta el proceso para que en la reimpresion de facturas de la version 3.2 invoque al componente de ese orden
    '3.0.1.0             -30/Abr/2019         -Se agrega la reimpresión e cancelaciones y facturas de dos toques"
#End Region

#Region "Propiedades que hay que definir"
    ''' <summary>
    ''' Almacen, Servidor and BaseDeDatos must be set before InicializarControl, because
    ''' LlenarCombos queries with them and picks the current warehouse by comparing each row to
    ''' pAlmacen; the warehouse combo also writes back through this property.
    ''' </summary>
    Public WriteOnly Property Almacen() As Integer
        Set(value As Integer)
            pAlmacen = value
        End Set
    End Property

    Public WriteOnly Property Servidor() As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos() As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario() As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    ''' <summary>
    ''' Read only in ControlesInicioDeOperacion, so changing it later has no effect until that
    ''' method runs again.
    ''' </summary>
    Public WriteOnly Property PermitirSeleccionarAlmacen() As Boolean
        Set(value As Boolean)
            pPermitirSeleccionarAlmacen = value
        End Set
    End Property
#End Region

#Region "Variables utilizadas en el objeto"
    ''' <summary>
    ''' Caja stays 0 until a till is chosen, and the search refuses to run while it is 0.
    ''' </summary>
    Private Caja As Integer = 0
    Private Operacion As Long = 0
    ''' <summary>
    ''' True until the Load event, so cboCaja text changes raised while the control is being built
    ''' don't set Caja.
    ''' </summary>
    Private Cargando As Boolean = True
    Private NombreDelAlmacen As String = ""
    Private Prefijo As String = ""
    Private Ruta As String = ""
    Private RutaArchivoUtilerias As String = ""
    ''' <summary>
    ''' Set when VerPagos is clicked on a PPD row and read later by dgvPagos_CellClick, so the
    ''' payments grid always refers to the last sale whose payments were shown.
    ''' </summary>
    Private ClienteSeleccionado As Integer = 0
    Private CreditoSeleccionado As Integer = 0
    Private AbonoSeleccionado As Integer = 0
    ''' <summary>
    ''' Rows last entered in dgvVentas (P) and dgvPagos (H); the payment reprint reads cells from
    ''' these rows, not from the index of the clicked cell.
    ''' </summary>
    Private RenglonP As Integer = 0
    Private ColumnaP As Integer = 0
    Private RenglonH As Integer = 0
    Private ColumnaH As Integer = 0
#End Region

#Region "Constantes utilizadas en el formulario"
    ''' <summary>
    ''' Positional indexes of the dgvVentas columns, used to write and read cells; they must match
    ''' the designer order. The click handlers find button columns by Name instead.
    ''' </summary>
    Const gv_Secuencia As Integer = 0
    Const gv_Operacion As Integer = 1
    Const gv_version As Integer = 2
    Const gv_Serie As Integer = 3
    Const gv_Factura As Integer = 4
    Const gv_MDP As Integer = 5
    Const gv_Credito As Integer = 6
    Const gv_Cliente As Integer = 7
    Const gv_Nombre As Integer = 8
    Const gv_Fecha As Integer = 9
    Const gv_Hora As Integer = 10
    Const gv_TotalDeLaVenta As Integer = 11
    Const gv_UUID As Integer = 12
    Const gv_Reimprimir As Integer = 13
    Const gv_Pagos As Integer = 14
    Const gv_Columnas As Integer = 15

    ''' <summary>
    ''' Positional indexes for dgvPagos; gdp_Columnas is also the upper bound of the blank row array
    ''' in MoverInformacionDeAbonosAPantalla, which therefore holds 11 entries.
    ''' </summary>
    Const gdp_NumeroDeAbono As Integer = 0
    Const gdp_FechaProgramada As Integer = 1
    Const gdp_ImporteProgramado As Integer = 2
    Const gdp_FechaDePago As Integer = 3
    Const gdp_ImportePagado As Integer = 4
    Const gdp_Serie As Integer = 5
    Const gdp_Folio As Integer = 6
    Const gdp_UUID As Integer = 7
    Const gdp_NumeroDePago As Integer = 8
    Const gdp_Reimprimir As Integer = 9
    Const gdp_Columnas As Integer = 10

    Private objStreamWriter As System.IO.StreamWriter
    Private objStreamReader As System.IO.StreamReader

#End Region

#Region "Procedimiento de carga de informacion del control del usuario"
    ''' <summary>
    ''' The host calls this after setting the properties; the warehouse combo is filled first, so
    ''' the name, prefix and report path of pAlmacen are known before the controls are reset.
    ''' </summary>
    Public Sub InicializarControl()
        LlenarCombos()
        ControlesInicioDeOperacion()
    End Sub
#End Region

#Region "Procedimientos de llenado de combos del usuario"
    ''' <summary>
    ''' Adds each warehouse as "Name;Number" so that the combo's second column yields the number,
    ''' and keeps the name, flags, prefix and report path of the row equal to pAlmacen. Example:
    ''' with pAlmacen 3 and a row "Centro" numbered 3, NombreDelAlmacen becomes "Centro" and is then
    ''' selected by text; if no row matches, the text is set to "".
    ''' </summary>
    Private Sub LlenarCombos()
        Dim rsDatos As SqlDataReader = Nothing

        '****************************************************************
        ' Inicia el llenado del combo de Almacenes
        '****************************************************************
        cboAlmacenes.HoldFields()
        cboAlmacenes.ClearItems()
        rsDatos = oConsAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)
        If rsDatos.HasRows Then
            While rsDatos.Read
                If rsDatos("Almacen") = pAlmacen Then
                    NombreDelAlmacen = rsDatos("Nombre")
                    MostrarACO = rsDatos("Mostrar ACO")
                    ManejarSistemaDePuntos = rsDatos("Manejar sistema de puntos")
                    Prefijo = rsDatos("Prefijo").ToString.Trim
                    Ruta = rsDatos("Ruta de reportes").ToString.Trim
                End If
                cboAlmacenes.AddItem(rsDatos("Nombre") & ";" & rsDatos("Almacen"))
            End While
        End If
        rsDatos.Close()
        cboAlmacenes.Text = NombreDelAlmacen
        '****************************************************************
        ' Termina el llenado del combo de Almacenes
        '****************************************************************

    End Sub

    ''' <summary>
    ''' Returns the inputs to their starting state: the warehouse combo is locked unless allowed,
    ''' the till text is cleared, and both dates are set to today, so the default search covers a
    ''' single day.
    ''' </summary>
    Private Sub ControlesInicioDeOperacion()
        ' Siempre y cuando el usuario pueda seleccionar el almacen, permite
        ' seleccionar lo contrario, el almacen queda como esta

        '****************************************************************
        ' Configuracion del combo de Almacenes
        '****************************************************************
        If pPermitirSeleccionarAlmacen = False Then
            cboAlmacenes.Enabled = False
        Else
            cboAlmacenes.Enabled = True
        End If
        '****************************************************************
        ' Termina la configuracion del combo de Almacenes
        '****************************************************************

        '****************************************************************
        ' Comienza la configuración del combo de Cajas
        '****************************************************************
        cboCaja.Enabled = True
        cboCaja.Text = ""
        '****************************************************************
        ' Termina la configuración del combo de Cajas
        '****************************************************************

        '****************************************************************
        ' Inicio de la configuracion del control de fechas
        '****************************************************************
        dtpFechaDesde.Enabled = True ' Se configura la caja de texto
        ' Format gives a "yyyy-MM-dd" string that converts back to a date at midnight, so the time
        ' of day is dropped.
        dtpFechaDesde.Value = Format(Now, "yyyy-MM-dd")  ' Se configura el valor al dia de hoy

        dtpFechaHasta.Enabled = True ' Se configura la caja de texto
        dtpFechaHasta.Value = Format(Now, "yyyy-MM-dd")  ' Se configura el valor al dia de hoy
        '****************************************************************
        ' Termina la configuración del control de fechas
        '****************************************************************
    End Sub
#End Region

#Region "Procedimientos de combos al cambio de almacen"
    ''' <summary>
    ''' Stores the chosen warehouse number through the Almacen property, reads its utilities path
    ''' and rebuilds the till list for pAlmacen. The refill also runs when the text is empty, using
    ''' whatever pAlmacen already holds.
    ''' </summary>
    Private Sub cboAlmacenes_TextChanged(sender As Object, e As EventArgs) Handles cboAlmacenes.TextChanged
        Dim rsConsulta As SqlDataReader = Nothing
        Dim rsDatosAlmacen As SqlDataReader = Nothing

        If cboAlmacenes.Text.Trim > "" Then
            ' Valida el cambio de almacen
            Almacen = cboAlmacenes.Columns(1).Value

            ' Obtiene la informacion del almacen seleccionado
            rsDatosAlmacen = oConsAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
            If rsDatosAlmacen.HasRows Then
                rsDatosAlmacen.Read()

                ' Obtiene la ruta de utilerias del almacen para obtener el nombre del archivo maestro de PC
                RutaArchivoUtilerias = rsDatosAlmacen("Ruta de utilerias").ToString.Trim
            End If
            rsDatosAlmacen.Close()
        End If

        ' Comienza a llenar el combo
        cboCaja.HoldFields()
        cboCaja.ClearItems()

        ' Each till is listed as "CAJA" plus a three-digit number, with the raw number in the
        ' second column; till 5 gives "CAJA 005;5".
        rsConsulta = oConsCajas.ConsultaCajasPorNombreCorto(pBaseDeDatos, pServidor, pAlmacen)
        If rsConsulta.HasRows Then
            While rsConsulta.Read
                cboCaja.AddItem("CAJA " & Format(rsConsulta("Caja"), "000") & ";" & rsConsulta("Caja"))

            End While
        End If
        rsConsulta.Close()
    End Sub

    ''' <summary>
    ''' Takes the till number from column 1 only after Load and only for non-empty text, so clearing
    ''' the combo leaves the previous Caja in place.
    ''' </summary>
    Private Sub cboCaja_TextChanged(sender As Object, e As EventArgs) Handles cboCaja.TextChanged
        If Not (Cargando) Then
            If cboCaja.Text.Trim > "" Then
                Caja = cboCaja.Columns(1).Value
            End If
        End If
    End Sub

#End Region

#Region "Procedimientos para carga de informacion"
    Private Sub CargarListaDeOperaciones()
        ' Vacia la información de las listas de operaciones realizadas
        LlenarListaDeOperacionesNormales()
    End Sub

    ''' <summary>
    ''' Fills dgvVentas with the invoiced sales of pAlmacen and Caja between the two dates,
    ''' optionally for one customer. Nothing runs, and the grid is left as it is, when Desde is
    ''' after Hasta or no till is chosen; since btnBuscar clears the grids before calling, the user
    ''' then sees an empty list.
    ''' </summary>
    Private Sub LlenarListaDeOperacionesNormales()
        Dim rsVentasFactura As SqlDataReader = Nothing
        Dim Cliente As Integer = 0
        Dim NumeroDeRenglon As Integer = 0
        Dim NumeroDeOperacion As Long = 0
        Dim ImporteDeLaVenta As Decimal = 0
        Dim ImporteDeIVA As Decimal = 0
        Dim ImporteDeIEPS As Decimal = 0
        Dim TotalDeLaVenta As Decimal = 0
        Dim TotalDeIVA As Decimal = 0
        Dim TotalDeIEPS As Decimal = 0

        ' A non-numeric customer box leaves Cliente at 0, and that 0 is passed to the query as is.
        If IsNumeric(txtCliente.Text) Then Cliente = txtCliente.Text

        ' Dates are compared as values: Desde 2005-05-03 with Hasta 2005-05-02 skips the search,
        ' and equal dates search one day.
        If dtpFechaDesde.Value <= dtpFechaHasta.Value And Caja > 0 Then
            ' Solicita la información de las operaciones realizadas en el parometro indicado
            ' Obtiene informacion de ventas con facturas odfacturación electrónica
            Me.Cursor = Cursors.WaitCursor

            ' Clearing first keeps NumeroDeRenglon, which starts at 0, equal to the index of the
            ' row just added.
            dgvVentas.Rows.Clear()

            ' Both dates go to the query as "yyyy/MM/dd" text, such as 2005/03/01.
            rsVentasFactura = oMantOpCaja.DatosVentasDiariasXFechaClienteFacturadas(pBaseDeDatos, pServidor, pAlmacen, Caja, Format(dtpFechaDesde.Value, "yyyy/MM/dd"), Format(dtpFechaHasta.Value, "yyyy/MM/dd"), Cliente, 1)
            ImporteDeLaVenta = 0
            ImporteDeIVA = 0
            ImporteDeIEPS = 0
            TotalDeLaVenta = 0
            TotalDeIVA = 0
            TotalDeIEPS = 0

            If rsVentasFactura.HasRows Then
                While rsVentasFactura.Read

                    ImporteDeLaVenta = 0
                    ImporteDeIVA = 0
                    ImporteDeIEPS = 0

                    ' Crea el renglon en el datagrid view
                    dgvVentas.Rows.Add()

                    ' Pasa la información al grid desde la consulta
                    dgvVentas(gv_Secuencia, NumeroDeRenglon).Value = 0    ' Secuencia
                    ' Cells hold trimmed strings; Operacion, Cliente and Credito are converted
                    ' back to numbers when the click handlers read them.
                    dgvVentas(gv_Operacion, NumeroDeRenglon).Value = rsVentasFactura("Operacion").ToString.Trim    ' Operacion
                    dgvVentas(gv_version, NumeroDeRenglon).Value = rsVentasFactura("Version").ToString.Trim    ' Version
                    dgvVentas(gv_Serie, NumeroDeRenglon).Value = rsVentasFactura("Letra de factura").ToString.Trim    ' Serie de la factura
                    dgvVentas(gv_Factura, NumeroDeRenglon).Value = rsVentasFactura("Numero de factura").ToString.Trim    ' Factura de la factura
                    dgvVentas(gv_MDP, NumeroDeRenglon).Value = rsVentasFactura("MetodoDePago").ToString.Trim    ' Metodo de pago
                    dgvVentas(gv_Credito, NumeroDeRenglon).Value = rsVentasFactura("Credito").ToString.Trim    ' Credito
                    dgvVentas(gv_Cliente, NumeroDeRenglon).Value = rsVentasFactura("Cliente").ToString.Trim    ' Cliente
                    dgvVentas(gv_Nombre, NumeroDeRenglon).Value = rsVentasFactura("Nombre").ToString.Trim    ' Nombre del cliente
                    dgvVentas(gv_Fecha, NumeroDeRenglon).Value = rsVentasFactura("Fecha de venta").ToString.Trim    ' Fecha de venta
                    dgvVentas(gv_Hora, NumeroDeRenglon).Value = rsVentasFactura("Hora de venta").ToString.Trim    ' Hora de venta
                    ' A non-numeric or null Total is shown as 0, so the numeric column format
                    ' still applies.
                    If IsNumeric(rsVentasFactura("Total")) Then
                        dgvVentas(gv_TotalDeLaVenta, NumeroDeRenglon).Value = rsVentasFactura("Total")    ' Totdal de la venta
                    Else
                        dgvVentas(gv_TotalDeLaVenta, NumeroDeRenglon).Value = 0
                    End If
                    ' The UUID of the invoice's complement, shown as text.
                    dgvVentas(gv_UUID, NumeroDeRenglon).Value = rsVentasFactura("Complemento_UUID").ToString.Trim    ' UUID de la cancelación

                    ' Acumula los totales de la venta
                    If IsNumeric(rsVentasFactura("Total")) Then ImporteDeLaVenta = rsVentasFactura("Total")
                    If IsNumeric(rsVentasFactura("ImporteIVA")) Then ImporteDeIVA = rsVentasFactura("ImporteIVA")
                    If IsNumeric(rsVentasFactura("ImporteIEPS")) Then ImporteDeIEPS = rsVentasFactura("ImporteIEPS")

                    ' Running totals for the search. The per-row amounts are reset at the top of
                    ' each pass, so a non-numeric value adds 0 instead of repeating the previous
                    ' row's figure.
                    TotalDeLaVenta = TotalDeLaVenta + ImporteDeLaVenta
                    TotalDeIVA = TotalDeIVA + ImporteDeIVA
                    TotalDeIEPS = TotalDeIEPS + ImporteDeIEPS

                    ' Incrementa el contador de renglones
                    NumeroDeRenglon = NumeroDeRenglon + 1
                End While

                TotalDeLaVenta = 0
                TotalDeIVA = 0
                TotalDeIEPS = 0

                ' Aplica el formato a los datagrids
                dgvVentas.Columns(gv_TotalDeLaVenta).DefaultCellStyle.Format = "###,###,###,##0.00"
                dgvVentas.AutoResizeColumns()
            End If
            rsVentasFactura.Close()
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region

#Region "Procedimientos para el llenado de catalogos"
    Private Sub ucReimprimirFactura_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only from this point on do cboCaja changes set Caja.
        Cargando = False
    End Sub

    ''' <summary>
    ''' Handles both pickers. Changing either date does not refresh the grids, so they keep the old
    ''' results until Buscar is pressed again.
    ''' </summary>
    Private Sub dtpFechaDesde_ValueChanged(sender As Object, e As EventArgs) Handles dtpFechaDesde.ValueChanged, dtpFechaHasta.ValueChanged
        ' Se programo para que si cambiaba la fecha actualizara toda la información en las rejillas
        ' Pero se cayo el sistema de tantos que hacia las validaciones
        ' Para que esto funcione sin problemas se necesita que se programe con un timer que se rencienda
        ' Cada vez que cambie la fecha en cada uno de los campos de fecha
        ' y se tenga un parametro que se ponga en 0 para mandar llamar el proceso (invocado desde el
        ' disparador del timer y que se ponga en 1 cuando se cambia la fecha para que inicie el timer
    End Sub

#End Region

#Region "Procedimientos de botones del usuario"
    ''' <summary>
    ''' Opens the search dialog on the customer table with phone search enabled. A positive record
    ''' number becomes the customer and triggers InformacionDelCliente. Any exception while reading
    ''' the result clears both customer boxes, and the dialog is disposed afterwards.
    ''' </summary>
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        Dim oBuscar As New frmBuscar

        With oBuscar
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI023CLI"
            .UcBuscar1.CampoLlave = "Cliente"
            .UcBuscar1.CampoDescripcion = "Nombre"
            .UcBuscar1.CampoFotografia = "Fotografia"
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = True

            .Visible = False
            ' ShowDialog blocks until the dialog closes, so the reads below see the user's choice.
            .ShowDialog(Me)

            Try
                If IsNumeric(.UcBuscar1.NumeroDeRegistro) Then
                    If .UcBuscar1.NumeroDeRegistro > 0 Then
                        txtCliente.Text = .UcBuscar1.NumeroDeRegistro
                        txtNombreDelCliente.Text = ""
                        InformacionDelCliente()
                    End If
                End If
            Catch ex As Exception
                txtCliente.Text = ""
                txtNombreDelCliente.Text = ""
            End Try
        End With
        oBuscar.Dispose()
    End Sub

    Private Sub txtCliente_GotFocus(sender As Object, e As EventArgs) Handles txtCliente.GotFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    ''' <summary>
    ''' Enter (13) runs the customer lookup and leaves the handler. Any other key goes through
    ''' SoloNumeros after UCase, and a 0 result marks the key handled so that it is not typed.
    ''' </summary>
    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim KeyAscii As Short

        KeyAscii = Asc(UCase(e.KeyChar))

        If KeyAscii = 13 Then
            InformacionDelCliente()
            Exit Sub
        End If

        KeyAscii = oProcGenerales.SoloNumeros(KeyAscii, False)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Restores the white background set on focus and reruns the lookup, so a typed number is
    ''' resolved without pressing Enter.
    ''' </summary>
    Private Sub txtCliente_LostFocus(sender As Object, e As EventArgs) Handles txtCliente.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
        InformacionDelCliente()
    End Sub

    ''' <summary>
    ''' Clears the name, then calls BuscarInformacionDelCliente only for a positive numeric id. On
    ''' success both grids are emptied, so the previous customer's sales don't stay next to the new
    ''' name. Limit, balance, points and the other outputs are local and are discarded.
    ''' </summary>
    Private Sub InformacionDelCliente()
        Dim Limite As Decimal = 0
        Dim Saldo As Decimal = 0
        Dim Credito As Boolean = False

        Dim Vendedor As String = ""
        Dim Telefono As String = ""
        Dim Puntos As Decimal = 0
        Dim PuntosGanados As Decimal = 0
        Dim Transmite As Decimal = 0


        txtNombreDelCliente.Text = ""
        If IsNumeric(txtCliente.Text.Trim) Then
            If txtCliente.Text > 0 Then
                If BuscarInformacionDelCliente(pBaseDeDatos, pServidor, txtCliente.Text, Credito, Limite, Saldo, Telefono, txtNombreDelCliente.Text, Vendedor, "", "", Puntos, PuntosGanados, Transmite) Then
                    dgvVentas.Rows.Clear()

                    dgvPagos.Rows.Clear()
                End If


            End If
        End If
    End Sub
#End Region

#Region "Procedimientos especiales para grid de facturas"
    ''' <summary>
    ''' Acts only on the two button columns, identified by Name; header clicks, with index -1, are
    ''' ignored. Reimprimir chooses a component from the version cell of the clicked row; VerPagos
    ''' loads the instalments of a PPD sale.
    ''' </summary>
    Private Sub dgvVentas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVentas.CellClick
        Dim MetodoDePago As String = ""
        Dim UUID As String = ""
        Dim SerieCancelacion As String = ""
        Dim FolioCancelacion As String = ""
        Dim Aprobado As String = ""
        Dim FechaDeCancelacion As String = ""
        Dim MotivoDeCancelacion As String = ""

        Dim DesdeOVentas As Integer = 0
        Dim Version As String = ""
        Dim NumeroDeVenta As Integer = 0
        Dim RutaDelArchivo As String = ""
        Dim ArchivoZIP As String = ""
        Dim FormaDePago As String = ""

        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If dgvVentas.Columns(e.ColumnIndex).Name = "Reimprimir" Then
                Me.Cursor = Cursors.WaitCursor

                Operacion = dgvVentas(gv_Operacion, e.RowIndex).Value
                Version = dgvVentas(gv_version, e.RowIndex).Value

                ' "3.2" is rebuilt directly, while "3.3" and "4.0" first try to download stored
                ' files; any other version only toggles the cursor.
                If Version.Trim = "3.2" Then
                    oRptFact32.GenerarReporteDeFactura(pServidor, pBaseDeDatos, pAlmacen, Caja, Operacion, 0, "")
                ElseIf Version.Trim = "3.3" Then
                    oRptFact33.DescargarArchivosDeFacturas33(pServidor, pBaseDeDatos, pAlmacen, Caja, Operacion, 0, DesdeOVentas, RutaDelArchivo, NumeroDeVenta, ArchivoZIP)
                    ' DesdeOVentas, RutaDelArchivo and ArchivoZIP are passed to the download and
                    ' read afterwards. When DesdeOVentas is 0, the invoice is generated again from
                    ' the sale data; otherwise the PDF at RutaDelArchivo is shown together with
                    ' its ZIP.
                    If DesdeOVentas = 0 Then
                        oRptFact33.GenerarReporteDeFactura33(pServidor, pBaseDeDatos, pAlmacen, Caja, Operacion, 0, "", FormaDePago, UUID, Aprobado)
                    Else
                        oRptFact33.MostrarPDFDeFacturas33(RutaDelArchivo, ArchivoZIP)
                    End If
                ElseIf Version.Trim = "4.0" Then
                    oRptFact40.DescargarArchivosDeFacturas40(pServidor, pBaseDeDatos, pAlmacen, Caja, Operacion, 0, DesdeOVentas, RutaDelArchivo, NumeroDeVenta, ArchivoZIP)
                    If DesdeOVentas = 0 Then
                        oRptFact40.GenerarReporteDeFactura40(pServidor, pBaseDeDatos, pAlmacen, Caja, Operacion, 0, "", FormaDePago, UUID, Aprobado)
                    Else
                        oRptFact40.MostrarPDFDeFacturas40(RutaDelArchivo, ArchivoZIP)
                    End If
                End If

                Me.Cursor = Cursors.Default

            ElseIf dgvVentas.Columns(e.ColumnIndex).Name = "VerPagos" Then
                Me.Cursor = Cursors.WaitCursor

                Operacion = dgvVentas(gv_Operacion, e.RowIndex).Value
                MetodoDePago = dgvVentas(gv_MDP, e.RowIndex).Value

                ' Only PUE and PPD are handled. A PUE invoice has no payment complements, so a
                ' message explains this; any other method value does nothing.
                If MetodoDePago = "PUE" Then
                    MsgBox("La factura seleccionada pertenece al metodo: <PAGO EN UNA SOLA EXHIBICION>. No tiene facturas con complemento de pago.", vbInformation, "FACTURA DE PAGO EN UNA EXHIBICION")
                ElseIf MetodoDePago = "PPD" Then
                    Dim rsDataP As SqlDataReader = Nothing
                    Dim rsDataC As SqlDataReader = Nothing

                    ' Stored in fields because the later payment reprint click reads them.
                    ClienteSeleccionado = dgvVentas(gv_Cliente, e.RowIndex).Value
                    CreditoSeleccionado = dgvVentas(gv_Credito, e.RowIndex).Value

                    dgvPagos.Rows.Clear()
                    ' The instalment reader and the complement reader both come back through the
                    ' ByRef arguments.
                    Call ObtenerInformacionDeCreditos(CreditoSeleccionado, rsDataP, rsDataC)

                    ' No instalment rows means no credit exists for the sale. Both readers are
                    ' still closed below in either case.
                    If rsDataP.HasRows Then
                        Call MoverInformacionDeAbonosAPantalla(rsDataP, rsDataC, dgvPagos)
                    Else
                        MsgBox("No se encontro informacion del credito seleccionado. Verifique con su administrador de sistemas.", vbInformation, "INFORMACION DE CREDITO NO ENCONTRADA")
                    End If
                    rsDataP.Close()
                    rsDataC.Close()
                End If
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reprints the payment document of the instalment in RenglonH for the sale in RenglonP.
    ''' VerPagos must therefore have been clicked first, to set ClienteSeleccionado and
    ''' CreditoSeleccionado, and the same sale row should still be entered in dgvVentas.
    ''' </summary>
    Private Sub dgvPagos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPagos.CellClick
        Dim Version As String = ""
        Dim UUID As String = ""
        Dim Complemento As String = ""

        Dim FormaDePago As Integer = 0
        Dim SecuenciaDePago As Integer = 0
        Dim Serie As String = ""

        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            If dgvPagos.Columns(e.ColumnIndex).Name = "RDPReimprimir" Then
                ' Solo permite reimprimir cuando ya hay registros para re-imprimir
                ' Cuando no hay abonos dados de alta no hay nada que re imprimir
                If dgvPagos(gdp_UUID, RenglonH).Value > "" Then
                    Me.Cursor = Cursors.WaitCursor
                    Version = dgvVentas(gv_version, RenglonP).Value
                    ' FormaDePago receives the NumeroDePago column (for example 7) and
                    ' SecuenciaDePago the instalment number; both go to the PPD reports.
                    FormaDePago = dgvPagos(gdp_NumeroDePago, RenglonH).Value
                    SecuenciaDePago = dgvPagos(gdp_NumeroDeAbono, RenglonH).Value

                    ' 3.2 reprints the sale's invoice, and 3.3 and 4.0 generate their PPD reports
                    ' from the named .rpt files. Any other version first downloads the stored 3.3
                    ' PPD files and then generates that report.
                    If Version.Trim = "3.2" Then
                        Operacion = dgvVentas(gv_Operacion, RenglonP).Value
                        oRptFact32.GenerarReporteDeFactura(pServidor, pBaseDeDatos, pAlmacen, Caja, Operacion, 0, "")
                    ElseIf Version.Trim = "3.3" Then
                        Operacion = dgvVentas(gv_Operacion, RenglonP).Value
                        oRptFact33PPD.GenerarReporteDeFactura33PPD(pServidor, pBaseDeDatos, ClienteSeleccionado, FormaDePago, CreditoSeleccionado, SecuenciaDePago, "rptFactura33PPD.rpt", "", "")
                    ElseIf Version.Trim = "4.0" Then
                        Operacion = dgvVentas(gv_Operacion, RenglonP).Value
                        oRptFact40PPD.GenerarReporteDeFactura40PPD(pServidor, pBaseDeDatos, ClienteSeleccionado, FormaDePago, CreditoSeleccionado, SecuenciaDePago, "rptFactura40PPD.rpt", "", "")
                    Else
                        oRptFact33PPD.DescargarArchivosDeFacturas33PPD(pServidor, pBaseDeDatos, CreditoSeleccionado, FormaDePago)
                        oRptFact33PPD.GenerarReporteDeFactura33PPD(pServidor, pBaseDeDatos, ClienteSeleccionado, FormaDePago, CreditoSeleccionado, dgvPagos(gdp_NumeroDeAbono, RenglonH).Value, "", UUID, Complemento)
                    End If
                    Me.Cursor = Cursors.Default
                Else
                    MsgBox("El registro no ha sido pagado aun. No hay documento que reimprimir.")
                End If
            End If
        End If
    End Sub
#End Region

#Region "Procedimientos para enviar facturas al servidor"
    ''' <summary>
    ''' Public overload for an invoice keyed by warehouse, till, operation and consecutive. The
    ''' private overload below is keyed by credit and instalment. Both copy every argument into a
    ''' clsLevantaPDFXML object and set Actualizar to True after all the other values.
    ''' </summary>
    Public Sub EnviarFacturasAlServidor(pBaseDeDatos As String, pServidor As String, _
                                            pAlmacen As Integer, pCaja As Integer, pOperacion As Long, _
                                            pConsecutivo As Integer, pNombrePDF As String, pArchivoPDF As String, _
                                            pNombreXML As String, pArchivoXML As String, pNombreCXML As String, pArchivoCXML As String)

        Dim oLevantaPDFyXML As New clsLevantaPDFXML.clsLevantaPDFyXML
        With oLevantaPDFyXML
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
    Private Sub EnviarFacturasAlServidor(pBaseDeDatos As String, pServidor As String, _
                                            Credito As Integer, NumeroDeAbono As Integer, _
                                            pNombrePDF As String, pArchivoPDF As String, _
                                            pNombreXML As String, pArchivoXML As String, pNombreCXML As String, pArchivoCXML As String)

        Dim oLevantaPDFyXML As New clsLevantaPDFXML.clsLevantaPDFyXMLPPD

        With oLevantaPDFyXML
            .BaseDeDatos = pBaseDeDatos
            .Servidor = pServidor
            .Credito = Credito
            .NumeroDeAbono = NumeroDeAbono
            .NombrePDF = pNombrePDF
            .ArchivoPDF = pArchivoPDF
            .NombreXML = pNombreXML
            .ArchivoXML = pArchivoXML
            .NombreCXML = pNombreCXML
            .ArchivoCXML = pArchivoCXML
            .Actualizar = True

        End With
    End Sub

#End Region

#Region "Procedimientos para reimpresión de facturas prepagadas"
    ''' <summary>
    ''' Clears both grids before searching, so a refused search leaves them empty rather than
    ''' showing stale rows.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        dgvVentas.Rows.Clear()
        dgvPagos.Rows.Clear()

        Call CargarListaDeOperaciones()
    End Sub

    ''' <summary>
    ''' Opens the instalments and the payment complements of one credit and hands them back through
    ''' ByRef; the caller must close both. The function's own return value is always Nothing.
    ''' </summary>
    Private Function ObtenerInformacionDeCreditos(Credito As Integer, ByRef rsDataP As SqlDataReader, ByRef rsDataC As SqlDataReader) As SqlDataReader
        Dim rsData As SqlDataReader = Nothing

        rsDataP = oMantCXC.ConsultaAbonosXCredito(pBaseDeDatos, pServidor, Credito)
        rsDataC = oMantCXC.ConsultaComplementoDePagoXCredito(pBaseDeDatos, pServidor, Credito)

        Return rsData
    End Function

    ''' <summary>
    ''' Loads the complements into a DataTable because a reader can be read forward only once, while
    ''' every instalment must scan all complements. The grid is hidden while it fills, and its
    ''' new-row line is switched off, so RenglonDeGrid stays equal to the index of the added row.
    ''' </summary>
    Private Sub MoverInformacionDeAbonosAPantalla(rsDataP As SqlDataReader, rsDataC As SqlDataReader, ByRef Grid As DataGridView)
        Dim Renglon(gdp_Columnas) As String

        Dim RenglonDeGrid As Integer = 0
        Dim RenglonDeComp As Integer = 0
        Dim UUID As String = ""
        Dim NumDePago As Integer = 0
        Dim dtDataC As New DataTable

        ' Se genera un data table que se cargara en memoria de la informacion que viene del AVI023OPD
        dtDataC.Load(rsDataC)

        Grid.AllowUserToAddRows = False
        Grid.Visible = False
        Grid.Rows.Clear()

        While rsDataP.Read
            With Grid
                ' Adds a row of 11 blank strings, whose cells are then overwritten by position.
                .Rows.Add(Renglon)

                Grid(gdp_NumeroDeAbono, RenglonDeGrid).Value = rsDataP("NumeroDeAbono")
                Grid(gdp_FechaProgramada, RenglonDeGrid).Value = rsDataP("Fecha de cobro")
                Grid(gdp_ImporteProgramado, RenglonDeGrid).Value = rsDataP("Importe del cobro")
                Grid(gdp_FechaDePago, RenglonDeGrid).Value = rsDataP("Fecha de abono")
                Grid(gdp_ImportePagado, RenglonDeGrid).Value = rsDataP("Importe de abono")
                Grid(gdp_Serie, RenglonDeGrid).Value = rsDataP("Letra de factura")
                Grid(gdp_Folio, RenglonDeGrid).Value = rsDataP("Factura")

                ' Reset before each lookup, so an instalment without a complement shows "" and 0
                ' rather than the previous row's values.
                UUID = ""
                NumDePago = 0
                Call BuscaInformacionEnComplemento(dtDataC, rsDataP("NumeroDeAbono"), UUID, NumDePago)
                Grid(gdp_UUID, RenglonDeGrid).Value = UUID
                Grid(gdp_NumeroDePago, RenglonDeGrid).Value = NumDePago

                ' The reprint cell's style is computed from today's date as "yyyy-MM-dd", the
                ' scheduled date and the amount paid.
                .Item(gdp_Reimprimir, RenglonDeGrid).Style = RevisaAbonoPagado(Format(Now, "yyyy-MM-dd"), rsDataP("Fecha de cobro"), rsDataP("Importe de abono"))
            End With
            RenglonDeGrid = RenglonDeGrid + 1
        End While

        ' Aplica el formato a los datagrids
        Grid.AutoResizeColumns()
        Grid.Refresh()
        Grid.Visible = True
    End Sub

    ''' <summary>
    ''' Linear scan in which the first row with a matching instalment number wins; if none matches,
    ''' UUID and NumeroDePago keep the values the caller set. NumeroDePago is converted from text to
    ''' Integer on assignment.
    ''' </summary>
    Private Sub BuscaInformacionEnComplemento(rsDataC As DataTable, NumeroDeAbono As Integer, ByRef UUID As String, ByRef NumeroDePago As Integer)
        Dim row As DataRow

        For Each row In rsDataC.Rows
            If row("NumeroDeAbono") = NumeroDeAbono Then
                UUID = row("Complemento_UUID")
                NumeroDePago = CStr(row("NumeroDePago"))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns a new default DataGridViewCellStyle whatever the arguments are, so the reprint cell
    ''' keeps the grid's normal look.
    ''' </summary>
    Public Function RevisaAbonoPagado(FechaActual As String, FechaProgramada As String, Abono As Decimal) As DataGridViewCellStyle
        Dim Estilo As New DataGridViewCellStyle

        Return Estilo
    End Function

    ''' <summary>
    ''' Records the entered sale row for dgvPagos_CellClick, which reads its version and operation.
    ''' </summary>
    Private Sub dgvVentas_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVentas.RowEnter
        RenglonP = e.RowIndex
        ColumnaP = e.ColumnIndex
    End Sub

    ''' <summary>
    ''' Records the entered instalment row, whose UUID, payment number and instalment number the
    ''' payment reprint reads.
    ''' </summary>
    Private Sub dgvPagos_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPagos.RowEnter
        RenglonH = e.RowIndex
        ColumnaH = e.ColumnIndex
    End Sub
#End Region

End Class
