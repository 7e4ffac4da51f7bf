Imports evdeRia
Imports C1.Win.C1Command

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ucCajas
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Holds one of the five state constants below. An Integer field starts at 0, which is
    ''' EnEspera, so a new control begins in the waiting state until code assigns another state.
    ''' </summary>
    Private ProcesoDeOperacion As Integer
    ''' <summary>
    ''' The five values are distinct states and only one applies at a time. Keep them distinct from
    ''' each other when adding a state.
    ''' </summary>
    Private Const EnEspera As Integer = 0
    Private Const BuscandoRegistro As Integer = 1
    Private Const AgregandoRegistro As Integer = 2
    Private Const ModificandoRegistro As Integer = 3
    Private Const BorrandoRegistro As Integer = 4
    ''' <summary>
    ''' A Boolean field starts as False, so this flag is off until code sets it.
    ''' </summary>
    Private Cargando As Boolean
    Private pAlmacen As Integer
    Private pNombreDeUsuario As String
    Private pServidor As String
    Private pBaseDeDatos As String

    Private oProcGenerales As clsProcGenerales.clsProcGenerales
    Private oMantGenerales As clsMantGenerales
    Private oMantCajas As clsMantCajas
    Private oMantCajeros As clsMantCajeros
    Private oMantAlmacenes As clsMantAlmacenes
    Private oMantLeyendas As clsMantLeyendas
    Private oMantMembretes As clsMantMembretes
    Private oMantImpresoras As clsMantImpresoras
    Private oConsMembretes As clsConsMembretes
    Private oConsLeyendas As clsConsLeyendas
    Private oConsUsuarios As clsConsUsuarios

    ''' <summary>
    ''' Column indexes for the flex grids. fg_Columnas is the count of indexed columns (indexes 0
    ''' and 1 give a count of 2), so a new column needs the next index and a larger count.
    ''' </summary>
    Private Const fg_Numero As Integer = 0
    Private Const fg_Descripcion As Integer = 1
    Private Const fg_Columnas As Integer = 2

    ''' <summary>
    ''' Starts as False, like any Boolean field, until code assigns it.
    ''' </summary>
    Private PermitirSeleccionarAlmacen As Boolean


    Private AlmacenPoliticas As String

    ''' <summary>
    ''' These are Public, so code outside this control can read them. Changing their values affects
    ''' every caller that indexes with them. gi_Columnas is the column count (2) for indexes 0 and
    ''' 1.
    ''' </summary>
    Public Const gi_TipoDeImpresion As Integer = 0
    Public Const gi_NombreDeImpresora As Integer = 1
    Public Const gi_Columnas As Integer = 2

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls. Removing it or
    ''' renaming a control detaches those handlers.
    ''' </summary>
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
    ''' <summary>
    ''' This inner tab control has one page for each document type. Each page pairs a header grid
    ''' and combo with a legend grid and combo, and a new document type follows the same pattern.
    ''' </summary>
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
    ''' <summary>
    ''' On the consecutives tab, each document type has a series box and a consecutive box. Keep
    ''' each pair together when adding a document type.
    ''' </summary>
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

End Class
