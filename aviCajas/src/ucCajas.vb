' Keeps the settings of a store's cash registers. A register is looked up by store and number and
' shown locked; it can then be edited, created or deleted, and cashiers can be assigned to it or
' removed from it. ProcesoDeOperacion holds the current mode. The mode decides what Aceptar and
' Cancelar do and which of three control layouts is shown. Letterhead, legend and cashier choices
' become database keys through arrays that line up with the rows of the lists, indexed by
' SelectedIndex. A successful save, update or delete raises CerrarElControl so the host can close
' the control.
Imports evdeRia
Imports C1.Win.C1Command

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ucCajas
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Current mode, one of the five constants below. btnAceptarClick and btnCancelarClick branch
    ''' on it. ControlesAgregaModifica reads it, so it must be set before that call.
    ''' </summary>
    Private ProcesoDeOperacion As Integer
    Private Const EnEspera As Integer = 0
    Private Const BuscandoRegistro As Integer = 1
    Private Const AgregandoRegistro As Integer = 2
    Private Const ModificandoRegistro As Integer = 3
    Private Const BorrandoRegistro As Integer = 4
    ''' <summary>
    ''' True while LlenarCajeros refills both cashier lists, so their SelectedIndexChanged handlers
    ''' do not query a cashier mid-refill.
    ''' </summary>
    Private Cargando As Boolean
    ''' <summary>
    ''' Store of the host. ConsultaDatosAlmacen reads its name, and the start layout shows that name
    ''' in the store combo.
    ''' </summary>
    Private pAlmacen As Integer
    Private pNombreDeUsuario As String
    Private pServidor As String
    Private pBaseDeDatos As String

    Private oProcGenerales As New clsProcGenerales.clsProcGenerales
    Private oMantGenerales As New clsMantGenerales
    Private oMantCajas As New clsMantCajas
    Private oMantCajeros As New clsMantCajeros
    Private oMantAlmacenes As New clsMantAlmacenes
    Private oMantLeyendas As New clsMantLeyendas
    Private oMantMembretes As New clsMantMembretes
    Private oMantImpresoras As New clsMantImpresoras
    Private oConsMembretes As New clsConsMembretes
    Private oConsLeyendas As New clsConsLeyendas
    Private oConsUsuarios As New clsConsUsuarios

    ''' <summary>
    ''' Columns of the four letterhead grids and four legend grids: line number, then its text.
    ''' fg_Columnas sizes the blank row that MostrarRenglones adds.
    ''' </summary>
    Private Const fg_Numero As Integer = 0
    Private Const fg_Descripcion As Integer = 1
    Private Const fg_Columnas As Integer = 2

    ''' <summary>
    ''' Read from the general settings. It stays False when those settings return no row, and then
    ''' the store combo stays locked.
    ''' </summary>
    Private PermitirSeleccionarAlmacen As Boolean


    ''' <summary>
    ''' Name of the host store. ControlesInicioOperacion puts it in the store combo's text on every
    ''' return to the start layout.
    ''' </summary>
    Private AlmacenPoliticas As String

    ''' <summary>
    ''' Columns of the printers grid: the kind of print (its button column) and the printer assigned
    ''' to that kind.
    ''' </summary>
    Public Const gi_TipoDeImpresion As Integer = 0
    Public Const gi_NombreDeImpresora As Integer = 1
    Public Const gi_Columnas As Integer = 2

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboAlmacenes As C1.Win.C1List.C1Combo
    Friend WithEvents TabConfiguraciones As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tabGeneral As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbNoAsignados As System.Windows.Forms.ListBox
    Friend WithEvents lbAsignados As System.Windows.Forms.ListBox
    Friend WithEvents tabEncabezadosYLeyendas As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtNombreDeGrupo As System.Windows.Forms.TextBox
    Friend WithEvents txtGrupo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDesasignar As System.Windows.Forms.Button
    Friend WithEvents btnAsignar As System.Windows.Forms.Button
    Friend WithEvents txtUbicacion As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbNota As System.Windows.Forms.RadioButton
    Friend WithEvents rbTicket As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents dtEncabezadosYLeyendas As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tabCTickets As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents fgLeyendaT As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboLeyendaT As C1.Win.C1List.C1Combo
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents fgMembreteT As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboMembreteT As C1.Win.C1List.C1Combo
    Friend WithEvents tabCNotasDeCredito As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents fgLeyendaNDC As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboLeyendaNDC As C1.Win.C1List.C1Combo
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents fgMembreteNDC As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboMembreteNDC As C1.Win.C1List.C1Combo
    Friend WithEvents tabCValesDeCaja As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents fgLeyendaVDC As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboLeyendaVDC As C1.Win.C1List.C1Combo
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents fgMembreteVDC As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cboMembreteVDC As C1.Win.C1List.C1Combo
    Friend WithEvents tabImpresoras As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvImpresoras As System.Windows.Forms.DataGridView
    Friend WithEvents pdImpresoras As System.Windows.Forms.PrintDialog
    Friend WithEvents chkImpresionPPLB As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkMostrarCodigo As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabCCotizaciones As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents fgLeyendaCot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboLeyendaCot As C1.Win.C1List.C1Combo
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents fgMembreteCot As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboMembreteCot As C1.Win.C1List.C1Combo
    Friend WithEvents BuscarImpresora As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents NombreImpresora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rbCaja As System.Windows.Forms.RadioButton
    Friend WithEvents rbGeneral As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tabConsecutivos As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoRetenciones As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieRetenciones As System.Windows.Forms.TextBox
    Friend WithEvents txtConsecutivoTraslados As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtSerieTraslados As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoCDP As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieCDP As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoNDC As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieNDC As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoFacturas As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieFacturas As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label

    ''' <summary>
    ''' Keys of the rows of the cashier lists, parallel to their items (group and user of each row), and of the rows
    ''' of the letterhead and legend combos (the four combos of each kind hold the same rows).
    ''' </summary>
    Private ArrUsuariosAsignados() As Integer, ArrGruposAsignados() As Integer
    ''' <summary>
    ''' Filled through oProcGenerales.LlenarCombo and indexed by the list's SelectedIndex, so a list
    ''' row and its array slot must stay aligned. Any refill of a list must refill its arrays too.
    ''' </summary>
    Private ArrUsuariosNoAsignados() As Integer, ArrGruposNoAsignados() As Integer
    ''' <summary>
    ''' They start empty, so a Change handler that fires before the combos are filled finds no key
    ''' to look up.
    ''' </summary>
    Private ArrMembretes() As Integer = {}, ArrLeyendas() As Integer = {}

    'Cerrando el control se cierra la pestaña.
    Public Event CerrarElControl()

#Region "Propiedades que recibe el control"

    ''' <summary>
    ''' These write-only values are only stored. The database calls read them later, so they must be
    ''' set before InicializarControl.
    ''' </summary>
    Public WriteOnly Property Servidor As String
        Set(value As String)
            pServidor = value
        End Set
    End Property

    Public WriteOnly Property BaseDeDatos As String
        Set(value As String)
            pBaseDeDatos = value
        End Set
    End Property

    Public WriteOnly Property NombreDeUsuario As String
        Set(value As String)
            pNombreDeUsuario = value
        End Set
    End Property

    Public WriteOnly Property Almacen As Integer
        Set(value As Integer)
            pAlmacen = value
        End Set
    End Property
#End Region

#Region "Eventos de los controles"

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        btnAceptarClick()
    End Sub

    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles btnBorrar.Click
        btnBorrarClick()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        btnBuscarClick()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        btnCancelarClick()
    End Sub

    Private Sub btnModificar_Click(sender As Object, e As EventArgs) Handles btnModificar.Click
        ' The mode is set first because ControlesAgregaModifica reads it to keep the store combo
        ' locked and to enable cashier assignment.
        ProcesoDeOperacion = ModificandoRegistro
        ControlesAgregaModifica()
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        ' Only when adding can the store still be changed, and then only where
        ' PermitirSeleccionarAlmacen allows it.
        ProcesoDeOperacion = AgregandoRegistro
        ControlesAgregaModifica()
        ' A new register shows number 0 until GrabarRegistro returns the one the database gives.
        txtNumero.Text = 0
        LlenarImpresoras(0)
    End Sub

    Private Sub btnAsignar_Click(sender As Object, e As EventArgs) Handles btnAsignar.Click
        ' Nothing happens with no selection, because SelectedIndex -1 would fall outside the key
        ' arrays.
        If lbNoAsignados.SelectedIndex >= 0 Then
            ' The group and user come from the unassigned arrays at the selected row. The reader
            ' that the call returns is closed at once because only the change matters.
            oMantCajeros.AsignarCajeroACaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), CInt(txtNumero.Text), ArrGruposNoAsignados(lbNoAsignados.SelectedIndex), ArrUsuariosNoAsignados(lbNoAsignados.SelectedIndex)).Close()
            ' Both lists are reloaded, so the cashier moves from one list to the other and the key
            ' arrays are rebuilt to match.
            LlenarCajeros()
        End If
    End Sub

    Private Sub btnDesasignar_Click(sender As Object, e As EventArgs) Handles btnDesasignar.Click
        If lbAsignados.SelectedIndex >= 0 Then
            ' Same as assigning, but the keys come from the assigned list. The register number in
            ' txtNumero must be the one loaded.
            oMantCajeros.DesasignarCajeroDeCaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), CInt(txtNumero.Text), ArrGruposAsignados(lbAsignados.SelectedIndex), ArrUsuariosAsignados(lbAsignados.SelectedIndex)).Close()
            LlenarCajeros()
        End If
    End Sub

    Private Sub lbAsignados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbAsignados.SelectedIndexChanged
        ' Cargando blocks the lookup while LlenarCajeros is refilling, when the index and arrays
        ' may not match yet.
        If Not Cargando AndAlso lbAsignados.SelectedIndex >= 0 Then MostrarDatosDelCajero(ArrGruposAsignados(lbAsignados.SelectedIndex), ArrUsuariosAsignados(lbAsignados.SelectedIndex))
    End Sub

    Private Sub lbNoAsignados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbNoAsignados.SelectedIndexChanged
        If Not Cargando AndAlso lbNoAsignados.SelectedIndex >= 0 Then MostrarDatosDelCajero(ArrGruposNoAsignados(lbNoAsignados.SelectedIndex), ArrUsuariosNoAsignados(lbNoAsignados.SelectedIndex))
    End Sub

    ''' <summary>The two options are toggle buttons that read "Si" when pressed and "No" when not.</summary>
    Private Sub chkOpciones_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarCodigo.CheckedChanged, chkImpresionPPLB.CheckedChanged
        ' The arguments are used late-bound, so this handler serves both check boxes without a
        ' cast.
        sender.Text = IIf(sender.Checked, "Si", "No")
    End Sub

    ''' <summary>Each combo shares its group box with the grid that shows the lines of the chosen letterhead or legend.</summary>
    Private Sub cboMembretes_Change(sender As Object, e As EventArgs) Handles cboMembreteT.Change, cboMembreteNDC.Change, cboMembreteVDC.Change, CboMembreteCot.Change
        ' The grid is found by type among the combo's siblings. If its group box held no grid,
        ' First would throw.
        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, Control).Parent.Controls.OfType(Of C1.Win.C1FlexGrid.C1FlexGrid)().First()
        ' Cutting the grid back to one row removes the lines of the previous choice before the new
        ' ones are added. With no selection, it just leaves the grid empty.
        fg.Rows.Count = 1
        ' Every letterhead combo holds the same rows in the same order as ArrMembretes. So for any
        ' of the four combos, selected index 2 gives ArrMembretes(2).
        If sender.SelectedIndex >= 0 Then MostrarRenglones(fg, oMantMembretes.ConsultaDatosMembretes(pBaseDeDatos, pServidor, ArrMembretes(sender.SelectedIndex)), "DescripcionMembrete")
    End Sub

    Private Sub cboLeyendas_Change(sender As Object, e As EventArgs) Handles cboLeyendaT.Change, cboLeyendaNDC.Change, cboLeyendaVDC.Change, CboLeyendaCot.Change
        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = CType(sender, Control).Parent.Controls.OfType(Of C1.Win.C1FlexGrid.C1FlexGrid)().First()
        fg.Rows.Count = 1
        ' Same lookup as the letterheads, but through ArrLeyendas and the legend lines'
        ' description column.
        If sender.SelectedIndex >= 0 Then MostrarRenglones(fg, oMantLeyendas.ConsultaDatosLeyendas(pBaseDeDatos, pServidor, ArrLeyendas(sender.SelectedIndex)), "DescripcionLeyenda")
    End Sub

    ''' <summary>The button of a row (its kind of print) opens the list of installed printers; the one double-clicked is assigned.</summary>
    Private Sub dgvImpresoras_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvImpresoras.CellContentClick
        ' Header clicks (row -1) and clicks outside the button column are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> gi_TipoDeImpresion Then Exit Sub
        Dim f As New frmBuscarImpresoras
        f.ShowDialog(Me)
        ' Closing the dialog without a choice leaves ImpresoraSeleccionada as Nothing, and the row
        ' keeps its current printer.
        If f.ImpresoraSeleccionada IsNot Nothing Then dgvImpresoras(gi_NombreDeImpresora, e.RowIndex).Value = f.ImpresoraSeleccionada
        ' The form was shown modally, so it is disposed here once its choice has been read.
        f.Dispose()
    End Sub

    Private Sub txtNumero_GotFocus(sender As Object, e As EventArgs) Handles txtNumero.GotFocus
        ' The yellow background marks the number box while it has focus. LostFocus restores white.
        oProcGenerales.PintaFondoDelObjeto(sender, Color.Yellow)
    End Sub

    Private Sub txtNumero_LostFocus(sender As Object, e As EventArgs) Handles txtNumero.LostFocus
        oProcGenerales.PintaFondoDelObjeto(sender, Color.White)
        ' Leaving the box runs the shared check that keeps it from being left empty. Aceptar then
        ' reads it through Val and CInt.
        oProcGenerales.ValidaQueElTextoNoQuedeVacio(sender)
    End Sub

    Private Sub txtNumero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress
        ' Enter in the number box runs Aceptar; any other key that is not a digit is dropped.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Character code 13 is Enter.
        If KeyAscii = 13 Then
            btnAceptarClick()
        ElseIf oProcGenerales.SoloNumeros(KeyAscii, False) = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Métodos y funciones del control"

    ''' <summary>
    ''' Must be called after Servidor, BaseDeDatos and Almacen are set. The store of the host is chosen, and it can be
    ''' changed only where the general settings allow choosing the store.
    ''' </summary>
    Public Sub InicializarControl()
        ' Order matters. The store combo must be filled before ControlesInicioOperacion sets its
        ' text to the host store's name. The letterhead and legend arrays must exist before any
        ' register is read into the combos through Elegir.
        LlenarComboAlmacenes()
        ConsultaDatosGenerales()
        ConsultaDatosAlmacen()
        LlenarCombosDeMembretesYLeyendas()
        ProcesoDeOperacion = EnEspera
        ' Ends in the start layout with number 0 and every setting cleared.
        ControlesInicioOperacion()
    End Sub

    Private Sub LlenarComboAlmacenes()
        Dim rs As SqlClient.SqlDataReader = oMantAlmacenes.ConsultaAlmacenesPorNombre(pBaseDeDatos, pServidor)
        cboAlmacenes.HoldFields()
        cboAlmacenes.ClearItems()
        Do While rs.Read
            ' The name is the text shown; the store number is the second column.
            cboAlmacenes.AddItem(rs("Nombre").ToString.Trim & ";" & rs("Almacen"))
        Loop
        rs.Close()
    End Sub

    Private Sub ConsultaDatosGenerales()
        Dim rs As SqlClient.SqlDataReader = oMantGenerales.ConsultaDatosGenerales(pBaseDeDatos, pServidor)
        ' Only the first row is read. The field is cast straight to Boolean, so a DBNull value
        ' there would throw.
        If rs.Read Then PermitirSeleccionarAlmacen = CType(rs("Permitir seleccionar almacen"), Boolean)
        rs.Close()
    End Sub

    Private Sub ConsultaDatosAlmacen()
        Dim rs As SqlClient.SqlDataReader = oMantAlmacenes.ConsultaDatosAlmacen(pBaseDeDatos, pServidor, pAlmacen)
        ' The name is kept only as text, to be matched later by ControlesInicioOperacion when it
        ' sets the combo text.
        If rs.Read Then AlmacenPoliticas = rs("Nombre").ToString.Trim
        rs.Close()
    End Sub

    ''' <summary>The four letterhead combos get every letterhead and the four legend combos every legend, in the same order as ArrMembretes and ArrLeyendas.</summary>
    Private Sub LlenarCombosDeMembretesYLeyendas()
        Dim Membretes() As C1.Win.C1List.C1Combo = {cboMembreteT, cboMembreteNDC, cboMembreteVDC, CboMembreteCot}
        Dim Leyendas() As C1.Win.C1List.C1Combo = {cboLeyendaT, cboLeyendaNDC, cboLeyendaVDC, CboLeyendaCot}
        Dim rs As SqlClient.SqlDataReader = oConsMembretes.ConsultaMembretesPorNumero(pBaseDeDatos, pServidor)
        ArrMembretes = LlenarCombos(Membretes, rs, "Membrete")
        ' The 0 argument is passed as it stands to the legend query.
        rs = oConsLeyendas.ConsultaLeyendasPorNumero(pBaseDeDatos, pServidor, 0)
        ArrLeyendas = LlenarCombos(Leyendas, rs, "Leyenda")
    End Sub

    ''' <summary>
    ''' One pass over the reader fills every combo with the same rows. It returns the keys in row
    ''' order, so index i of any of the combos maps to Llaves(i). The reader is closed here, so
    ''' callers must not reuse it.
    ''' </summary>
    Private Function LlenarCombos(Combos() As C1.Win.C1List.C1Combo, rs As SqlClient.SqlDataReader, CampoLlave As String) As Integer()
        Dim Llaves As New List(Of Integer)
        For Each cbo In Combos
            cbo.ClearItems()
        Next
        Do While rs.Read
            ' The key is taken from the column named by CampoLlave, which is also the second field
            ' of each combo row.
            Llaves.Add(rs(CampoLlave))
            For Each cbo In Combos
                cbo.AddItem(rs("Descripcion").ToString.Trim & ";" & rs(CampoLlave))
            Next
        Loop
        rs.Close()
        Return Llaves.ToArray
    End Function

    ''' <summary>One grid row per line of the reader (the lines of a letterhead or legend); a row with no line adds nothing.</summary>
    Private Sub MostrarRenglones(fg As C1.Win.C1FlexGrid.C1FlexGrid, rs As SqlClient.SqlDataReader, CampoDescripcion As String)
        ' A blank row with one slot per grid column. AddItem appends it, and the two cells of the
        ' new last row are then filled.
        Dim fila(fg_Columnas - 1) As Object
        Do While rs.Read
            If Not IsDBNull(rs("Renglon")) Then
                fg.AddItem(fila)
                ' Rows.Count - 1 is the row just added. With one row left by the Change handler,
                ' the first line lands in row 1.
                fg(fg.Rows.Count - 1, fg_Numero) = rs("Renglon")
                fg(fg.Rows.Count - 1, fg_Descripcion) = rs(CampoDescripcion).ToString.Trim
            End If
        Loop
        rs.Close()
    End Sub

    ''' <summary>The store chosen in the combo, or 0 when none is.</summary>
    Private Function AlmacenSeleccionado() As Integer
        If cboAlmacenes.SelectedIndex < 0 Then Return 0
        ' Columns(1) is the store number, since each row was added as name;number. The combo's
        ' current row supplies its value.
        Return CInt(cboAlmacenes.Columns(1).Value)
    End Function

    Private Sub LlenarCajeros()
        Dim rs As SqlClient.SqlDataReader
        Cargando = True
        ' The number box is converted with CInt, so this runs only once a numeric register number
        ' is in place.
        rs = oMantCajeros.UsuariosAsignadosAUnaCaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), CInt(txtNumero.Text))
        oProcGenerales.LlenarCombo(lbAsignados, ArrUsuariosAsignados, rs, "Usuario", "Perfil", ArrGruposAsignados, "Grupo")
        rs.Close()
        rs = oMantCajeros.UsuariosParaAsignarAUnaCaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), CInt(txtNumero.Text))
        oProcGenerales.LlenarCombo(lbNoAsignados, ArrUsuariosNoAsignados, rs, "Usuario", "Perfil", ArrGruposNoAsignados, "Grupo")
        rs.Close()
        Cargando = False
        ' The detail boxes are cleared because the refill drops the selection whose cashier they
        ' showed.
        txtGrupo.Text = "" : txtNombreDeGrupo.Text = "" : txtUbicacion.Text = ""
    End Sub

    Private Sub MostrarDatosDelCajero(Grupo As Integer, Usuario As Integer)
        Dim rs As SqlClient.SqlDataReader = oMantCajeros.UsuariosPorGrupoYUsuario(pBaseDeDatos, pServidor, Grupo, Usuario)
        ' If no row matches, the boxes keep whatever they showed before.
        If rs.Read Then
            ' The group number is shown as stored. Name and location are trimmed of padding.
            txtGrupo.Text = rs("Grupo")
            txtNombreDeGrupo.Text = rs("Nombre del grupo").ToString.Trim
            txtUbicacion.Text = rs("Ubicacion").ToString.Trim
        End If
        rs.Close()
    End Sub

    ''' <summary>One row per kind of print of the register (0 for one not yet saved), with the printer assigned to it.</summary>
    Private Sub LlenarImpresoras(Caja As Integer)
        Dim rs As SqlClient.SqlDataReader = oMantImpresoras.ListaDeImpresorasAsignadas(pBaseDeDatos, pServidor, AlmacenSeleccionado(), Caja)
        ' The grid is cleared after the query and filled from it, so each call replaces every row.
        ' Kinds of print come only from the database.
        dgvImpresoras.Rows.Clear()
        Do While rs.Read
            dgvImpresoras.Rows.Add(rs("Tipo de impresion").ToString.Trim, rs("Nombre impresora").ToString.Trim)
        Loop
        rs.Close()
    End Sub

    ''' <summary>The printer given to the kind of print Tipo in the printers grid, or Nothing.</summary>
    Private Function ImpresoraAsignada(Tipo As String) As Object
        ' Each row's kind of print is compared with Tipo, for example "Tickets". The first match
        ' returns its printer cell after ValidaNulosCampoA.
        For Each r As DataGridViewRow In dgvImpresoras.Rows
            If r.Cells(gi_TipoDeImpresion).Value = Tipo Then Return oProcGenerales.ValidaNulosCampoA(r.Cells(gi_NombreDeImpresora).Value, True)
        Next
        ' When no row has that kind, DBNull.Value is returned. GrabarRegistro and RegrabarRegistro
        ' test it with IsDBNull to decide whether a printer is assigned.
        Return DBNull.Value
    End Function

    ''' <summary>The letterhead or legend number chosen in a combo, or Nothing.</summary>
    Private Function Elegido(cbo As C1.Win.C1List.C1Combo, Llaves() As Integer) As Object
        If cbo.SelectedIndex < 0 Then Return Nothing
        ' The combo index maps to the key at the same position, since LlenarCombos built both in
        ' one pass.
        Return Llaves(cbo.SelectedIndex)
    End Function

    Private Sub Elegir(cbo As C1.Win.C1List.C1Combo, Llaves() As Integer, Valor As Object)
        ' DBNull clears the combo. Otherwise the key's position in the array is selected. If
        ' ArrMembretes is {3, 7, 9}, a stored 7 selects row 1, and a stored 5 is not found and
        ' clears the combo.
        cbo.SelectedIndex = If(IsDBNull(Valor), -1, Array.IndexOf(Llaves, CInt(Valor)))
    End Sub

    Private Sub MoverDatosRsAFormulario(rsData As SqlClient.SqlDataReader)
        ' The caller has already checked HasRows, so this read gets the register's only row that
        ' is used.
        rsData.Read()
        ' A stored 1 means ticket. Any other value marks Nota, so exactly one of the two is
        ' checked.
        rbTicket.Checked = (rsData("Imprimir ticket") = 1)
        rbNota.Checked = Not rbTicket.Checked
        chkMostrarCodigo.Checked = rsData("Mostrar codigo de producto")
        chkImpresionPPLB.Checked = rsData("Impresion PPLB")
        ' The eight combos are matched by key, which needs ArrMembretes and ArrLeyendas to be
        ' filled already.
        Elegir(cboMembreteT, ArrMembretes, rsData("Membrete"))
        Elegir(cboLeyendaT, ArrLeyendas, rsData("Leyenda"))
        Elegir(cboMembreteNDC, ArrMembretes, rsData("Membrete de nota de credito"))
        Elegir(cboLeyendaNDC, ArrLeyendas, rsData("Leyenda de nota de credito"))
        Elegir(cboMembreteVDC, ArrMembretes, rsData("Membrete de vale de caja"))
        Elegir(cboLeyendaVDC, ArrLeyendas, rsData("Leyenda de vale de caja"))
        Elegir(CboMembreteCot, ArrMembretes, rsData("Membrete de cotizacion"))
        Elegir(CboLeyendaCot, ArrLeyendas, rsData("Leyenda de cotizacion"))
        txtSerieFacturas.Text = rsData("Letra de facturas").ToString.Trim
        ' The consecutive is assigned to Text as it comes from the reader.
        txtConsecutivoFacturas.Text = rsData("Consecutivo de facturas")
        rbGeneral.Checked = rsData("Usar consecutivo general")
        rbCaja.Checked = Not rbGeneral.Checked
        ' The reader is closed before LlenarCajeros and LlenarImpresoras open their own queries
        ' for this store and register.
        rsData.Close()
        LlenarCajeros()
        LlenarImpresoras(CInt(txtNumero.Text))
    End Sub

    Private Function ValidarInformacionIntroducida() As Boolean
        ' A store number of 0 means no row is selected in the store combo.
        If AlmacenSeleccionado() = 0 Then
            MsgBox("Debe seleccionar un almacen", MsgBoxStyle.Exclamation, "ALMACEN")
            Return False
        End If
        ' Both options can be unchecked only after the start layout clears them, so a new register
        ' must pick a document before it can be saved.
        If Not rbTicket.Checked And Not rbNota.Checked Then
            MsgBox("Debe seleccionar el documento a imprimir", MsgBoxStyle.Exclamation, "DOCUMENTO A IMPRIMIR")
            Return False
        End If
        Return True
    End Function

    ''' <summary>Returns the new register read from Llave, or 0 on failure.</summary>
    Private Function GrabarRegistro() As Integer
        Dim rs As SqlClient.SqlDataReader
        ' Preset to 0, so any outcome other than an OK row gives 0, and Aceptar then keeps the
        ' control open.
        GrabarRegistro = 0
        ' Each chosen letterhead or legend is its key or Nothing. Each of the three kinds of print
        ' is sent as a flag for whether a printer is assigned, then the printer, then Nothing. Val
        ' turns a consecutive such as "12a" into 12 and an empty box into 0. The date is sent as
        ' text formatted yyyy-MM-dd.
        rs = oMantCajas.GrabarDatosCaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), rbTicket.Checked,
            Elegido(cboMembreteT, ArrMembretes), Elegido(cboLeyendaT, ArrLeyendas), Elegido(cboMembreteNDC, ArrMembretes), Elegido(cboLeyendaNDC, ArrLeyendas),
            Elegido(cboMembreteVDC, ArrMembretes), Elegido(cboLeyendaVDC, ArrLeyendas), Elegido(CboMembreteCot, ArrMembretes), Elegido(CboLeyendaCot, ArrLeyendas),
            Not IsDBNull(ImpresoraAsignada("Tickets")), ImpresoraAsignada("Tickets"), Nothing, Not IsDBNull(ImpresoraAsignada("Notas")), ImpresoraAsignada("Notas"), Nothing,
            Not IsDBNull(ImpresoraAsignada("Facturas")), ImpresoraAsignada("Facturas"), Nothing, chkMostrarCodigo.Checked, chkImpresionPPLB.Checked,
            pNombreDeUsuario, Format(Now, "yyyy-MM-dd"), txtSerieFacturas.Text.Trim, Val(txtConsecutivoFacturas.Text), rbGeneral.Checked)
        ' AndAlso keeps the Resultado read from running when the reader returned no row.
        If rs.Read AndAlso rs("Resultado") = "OK" Then
            ' The number assigned by the database comes back in Llave and becomes the return
            ' value.
            GrabarRegistro = rs("Llave")
            MsgBox("El registro se grabo con el numero " & GrabarRegistro, MsgBoxStyle.Information, "REGISTRO GRABADO")
        Else
            MsgBox("Ha ocurrido un error al grabar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        rs.Close()
    End Function

    ''' <summary>Returns 1 on success and 0 otherwise.</summary>
    Private Function RegrabarRegistro() As Integer
        Dim rs As SqlClient.SqlDataReader
        RegrabarRegistro = 0
        ' The arguments are the same as GrabarRegistro's, with two differences: the loaded
        ' register number comes after the store, and ticket is sent as 1 or 0.
        rs = oMantCajas.RegrabarDatosCaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), CInt(txtNumero.Text), IIf(rbTicket.Checked, 1, 0),
            Elegido(cboMembreteT, ArrMembretes), Elegido(cboLeyendaT, ArrLeyendas), Elegido(cboMembreteNDC, ArrMembretes), Elegido(cboLeyendaNDC, ArrLeyendas),
            Elegido(cboMembreteVDC, ArrMembretes), Elegido(cboLeyendaVDC, ArrLeyendas), Elegido(CboMembreteCot, ArrMembretes), Elegido(CboLeyendaCot, ArrLeyendas),
            Not IsDBNull(ImpresoraAsignada("Tickets")), ImpresoraAsignada("Tickets"), Nothing, Not IsDBNull(ImpresoraAsignada("Notas")), ImpresoraAsignada("Notas"), Nothing,
            Not IsDBNull(ImpresoraAsignada("Facturas")), ImpresoraAsignada("Facturas"), Nothing, chkMostrarCodigo.Checked, chkImpresionPPLB.Checked,
            pNombreDeUsuario, Format(Now, "yyyy-MM-dd"), txtSerieFacturas.Text.Trim, Val(txtConsecutivoFacturas.Text), rbGeneral.Checked)
        If rs.Read AndAlso rs("Resultado") = "OK" Then
            RegrabarRegistro = 1
            MsgBox("El registro [" & txtNumero.Text.Trim & "] se actualizo correctamente.", MsgBoxStyle.Information, "REGISTRO GRABADO")
        Else
            MsgBox("Ha ocurrido un error al actualizar el documento. Notifique a su administrador del sistema.", MsgBoxStyle.Critical, "ERROR AL REGISTRAR DOCUMENTO")
        End If
        rs.Close()
    End Function

    ''' <summary>Returns 0 only when the first row has Resultado "OK".</summary>
    Private Function BorrarRegistro() As Integer
        ' The store and register number identify the row to delete, so this needs the register
        ' loaded in the form.
        Dim rs As SqlClient.SqlDataReader = oMantCajas.BorrarCaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), CInt(txtNumero.Text))
        ' A missing row or any Resultado other than "OK" gives 1.
        BorrarRegistro = IIf(rs.Read AndAlso rs("Resultado") = "OK", 0, 1)
        rs.Close()
    End Function

    Private Sub btnAceptarClick()
        ' With no operation under way, Aceptar looks the register up in the chosen store; 0 counts as no number.
        If ProcesoDeOperacion = EnEspera Then
            If AlmacenSeleccionado() = 0 Then
                MsgBox("Debe seleccionar un almacen", MsgBoxStyle.Exclamation, "ALMACEN")
            ElseIf Val(txtNumero.Text) > 0 Then
                ' CInt is safe to reach here because Val has already returned more than zero for
                ' the same text.
                Dim rs As SqlClient.SqlDataReader = oMantCajas.ConsultaDatosCaja(pBaseDeDatos, pServidor, AlmacenSeleccionado(), CInt(txtNumero.Text))
                ' HasRows is checked without reading, so MoverDatosRsAFormulario still gets the
                ' first row.
                If rs.HasRows Then
                    MoverDatosRsAFormulario(rs)
                    ControlesEnOperacion()
                    btnModificar.Focus()
                Else
                    ' The reader is closed here because MoverDatosRsAFormulario, which closes it
                    ' otherwise, is not reached.
                    rs.Close()
                    MsgBox("El registro no existe.", MsgBoxStyle.Exclamation, "REGISTRO NO ENCONTRADO")
                    txtNumero.Focus()
                End If
            Else
                MsgBox("Debe digitar un numero de caja", MsgBoxStyle.Exclamation, "NUMERO DE CAJA")
                txtNumero.Focus()
            End If
        ElseIf ProcesoDeOperacion = AgregandoRegistro Then
            ' AndAlso skips saving when validation fails. The tab is closed only when the database
            ' returns a register number above 0.
            If ValidarInformacionIntroducida() AndAlso GrabarRegistro() > 0 Then RaiseEvent CerrarElControl()
        ElseIf ProcesoDeOperacion = ModificandoRegistro Then
            ' The same pattern applies to an update, which returns 1 on success.
            If ValidarInformacionIntroducida() AndAlso RegrabarRegistro() > 0 Then RaiseEvent CerrarElControl()
        End If
    End Sub

    Private Sub btnBorrarClick()
        ' DefaultButton2 makes No the default, so pressing Enter does not delete.
        If MsgBox("La caja será eliminada de la base de datos, desea continuar con la operación...?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "BORRAR REGISTRO") = MsgBoxResult.Yes Then
            ProcesoDeOperacion = BorrandoRegistro
            If BorrarRegistro() = 0 Then
                MsgBox("El registro ha sido borrado", MsgBoxStyle.Information, "REGISTRO BORRADO")
                RaiseEvent CerrarElControl()
            Else
                MsgBox("Ha ocurrido un error al borrar el registro. Notifique al administrador del sistema.", MsgBoxStyle.Critical, "BORRAR REGISTRO")
                ' After a failure the mode returns to EnEspera, though the layout stays as it was,
                ' with Modificar and Borrar still shown.
                ProcesoDeOperacion = EnEspera
            End If
        End If
    End Sub

    ''' <summary>Searches the registers of the chosen store; the one picked is looked up as if its number had been typed.</summary>
    Private Sub btnBuscarClick()
        ' The search is limited to one store, so a store must be selected first.
        If AlmacenSeleccionado() = 0 Then
            MsgBox("Debe seleccionar un almacen", MsgBoxStyle.Exclamation, "ALMACEN")
            Exit Sub
        End If
        Dim f As New frmBuscar
        With f
            .UcBuscar1.BaseDeDatos = pBaseDeDatos
            .UcBuscar1.Servidor = pServidor
            .UcBuscar1.TablaOVista = "AVI003CAJ"
            .UcBuscar1.CampoLlavePrimaria = "Almacen"
            ' The search is given the selected store as its key, so it lists only that store's
            ' registers.
            .UcBuscar1.LlavePrimaria = AlmacenSeleccionado()
            .UcBuscar1.CampoLlave = "Caja"
            .UcBuscar1.CampoDescripcion = "Descripcion"
            .UcBuscar1.CampoFotografia = Nothing
            .UcBuscar1.NombreDeUsuario = pNombreDeUsuario
            .UcBuscar1.BuscarPorTelefono = False
            ' The form is hidden before ShowDialog, because ShowDialog cannot show a form that is
            ' already visible.
            .Visible = False
            .ShowDialog(Me)
            ' IsNumeric is checked first, so a non-numeric result never reaches the comparison. 0
            ' counts as no choice.
            If IsNumeric(.UcBuscar1.NumeroDeRegistro) AndAlso .UcBuscar1.NumeroDeRegistro > 0 Then
                txtNumero.Text = .UcBuscar1.NumeroDeRegistro
                ' With ProcesoDeOperacion at EnEspera, as in this mode, Aceptar runs the normal
                ' lookup for the chosen number.
                btnAceptarClick()
            End If
        End With
        f.Dispose()
    End Sub

    Private Sub btnCancelarClick()
        ' Cancelling an edit reloads the stored register (its lookup runs in EnEspera); anything else returns to the start.
        If ProcesoDeOperacion = ModificandoRegistro Then
            ProcesoDeOperacion = EnEspera
            ' The lookup needs a store and a number above 0. Both already hold during an edit
            ' because a register was loaded, so the stored values replace the edits.
            btnAceptarClick()
        Else
            ProcesoDeOperacion = EnEspera
            ' Cancelling a new register drops its settings, since nothing was saved.
            ControlesInicioOperacion()
        End If
    End Sub

    ''' <summary>
    ''' Start layout: the store (where it may be chosen), the number, search, new and Aceptar are available; every
    ''' setting is cleared and locked.
    ''' </summary>
    Private Sub ControlesInicioOperacion()
        ' Setting the text selects the combo row with the host store's name, which
        ' AlmacenSeleccionado then reads.
        cboAlmacenes.Text = AlmacenPoliticas
        cboAlmacenes.Enabled = PermitirSeleccionarAlmacen
        txtNumero.Enabled = True
        txtNumero.Text = 0

        rbTicket.Checked = False
        rbNota.Checked = False
        chkMostrarCodigo.Checked = False
        chkImpresionPPLB.Checked = False
        ' Index -1 clears each combo. Their Change handlers then empty the matching grid.
        For Each cbo In {cboMembreteT, cboLeyendaT, cboMembreteNDC, cboLeyendaNDC, cboMembreteVDC, cboLeyendaVDC, CboMembreteCot, CboLeyendaCot}
            cbo.SelectedIndex = -1
        Next
        txtSerieFacturas.Text = ""
        txtConsecutivoFacturas.Text = 0
        ' The general consecutive is the default option.
        rbGeneral.Checked = True
        lbAsignados.Items.Clear()
        lbNoAsignados.Items.Clear()
        txtGrupo.Text = "" : txtNombreDeGrupo.Text = "" : txtUbicacion.Text = ""
        dgvImpresoras.Rows.Clear()
        ' The settings stay locked until Nuevo or Modificar enables them.
        HabilitarConfiguracion(False)
        btnAsignar.Enabled = False
        btnDesasignar.Enabled = False

        btnBuscar.Enabled = True
        btnBuscar.Visible = True
        btnNuevo.Enabled = True
        btnNuevo.Visible = True
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        ' Cancelar is disabled here but not hidden, unlike the other buttons.
        btnCancelar.Enabled = False
    End Sub

    ''' <summary>The register is loaded and its settings locked; cashiers can be assigned. Only Modificar, Borrar and Cancelar act.</summary>
    Private Sub ControlesEnOperacion()
        ' The store and number are locked because assigning, deleting and updating all act on the
        ' loaded register.
        cboAlmacenes.Enabled = False
        txtNumero.Enabled = False
        HabilitarConfiguracion(False)
        ' Cashiers can be assigned here without entering edit mode, since each assignment is saved
        ' at once.
        btnAsignar.Enabled = True
        btnDesasignar.Enabled = True

        btnBuscar.Enabled = False
        btnBuscar.Visible = False
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = False
        btnAceptar.Visible = False
        btnModificar.Enabled = True
        btnModificar.Visible = True
        btnBorrar.Enabled = True
        btnBorrar.Visible = True
        btnCancelar.Enabled = True
    End Sub

    ''' <summary>The settings are editable and the number locked; a new register may still change store where allowed. Aceptar saves and Cancelar abandons.</summary>
    Private Sub ControlesAgregaModifica()
        ' And is evaluated in full, and both sides are Boolean, so the store stays locked when
        ' editing or when the settings forbid choosing.
        cboAlmacenes.Enabled = PermitirSeleccionarAlmacen And ProcesoDeOperacion = AgregandoRegistro
        txtNumero.Enabled = False
        HabilitarConfiguracion(True)
        ' A new register shows number 0 until it is saved, so assignment is enabled only when
        ' modifying.
        btnAsignar.Enabled = ProcesoDeOperacion = ModificandoRegistro
        btnDesasignar.Enabled = btnAsignar.Enabled

        btnBuscar.Enabled = False
        btnBuscar.Visible = False
        btnNuevo.Enabled = False
        btnNuevo.Visible = False
        btnAceptar.Enabled = True
        btnAceptar.Visible = True
        btnModificar.Enabled = False
        btnModificar.Visible = False
        btnBorrar.Enabled = False
        btnBorrar.Visible = False
        btnCancelar.Enabled = True
    End Sub

    Private Sub HabilitarConfiguracion(Habilitar As Boolean)
        ' The group box holds the ticket/nota choice. The letterhead and legend combos and the
        ' printers grid are switched one by one.
        GroupBox3.Enabled = Habilitar
        dgvImpresoras.Enabled = Habilitar
        For Each cbo In {cboMembreteT, cboLeyendaT, cboMembreteNDC, cboLeyendaNDC, cboMembreteVDC, cboLeyendaVDC, CboMembreteCot, CboLeyendaCot}
            cbo.Enabled = Habilitar
        Next
    End Sub

#End Region

End Class
