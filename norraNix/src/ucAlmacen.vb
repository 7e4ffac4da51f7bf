Imports clsProcGenerales
Imports evdeRia
Imports clsBuscar
Imports C1.Win.C1FlexGrid
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucAlmacen
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses. Assigning another control to one of
    ''' these fields moves those handlers to it, and setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents txtAlmacen As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Button raises Click from a mouse click, from Space or Enter while it has focus, and from
    ''' PerformClick, so a Handles btnBuscar.Click handler runs in each of these cases.
    ''' </summary>
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TabAlmacen is a TabControl; its SelectedIndex is the position of the shown page within
    ''' TabPages, or -1 when it holds no pages, and SelectedIndexChanged fires each time that value
    ''' changes.
    ''' </summary>
    Friend WithEvents TabAlmacen As System.Windows.Forms.TabControl
    Friend WithEvents TabDatosPersonales As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtListaSeleccionada As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' In a CheckedListBox, checking and selecting are separate states: CheckedItems lists the
    ''' ticked entries while SelectedItem is the highlighted one, and with the default CheckOnClick
    ''' of False the first click only selects and a second click toggles the check.
    ''' </summary>
    Friend WithEvents clbListaDePrecios As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtEstado As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Setting pbLogotipo.Image to Nothing clears the picture but does not dispose the previous
    ''' Image, and an image made with Image.FromFile keeps its file locked for as long as that image
    ''' lives.
    ''' </summary>
    Friend WithEvents pbLogotipo As System.Windows.Forms.PictureBox
    Friend WithEvents btnImagenDeArchivo As System.Windows.Forms.Button
    Friend WithEvents btnQuitarImagen As System.Windows.Forms.Button
    Friend WithEvents txtEMail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtEMail1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPostal As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPais As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtMunicipio As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLocalidad As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtColonia As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNoInterior As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNoExterior As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCalle As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRFC As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabConsecutivos As System.Windows.Forms.TabPage
    Friend WithEvents TabConfiguracion As System.Windows.Forms.TabPage
    Friend WithEvents TabProductos As System.Windows.Forms.TabPage
    Friend WithEvents TabVentas As System.Windows.Forms.TabPage
    Friend WithEvents TabInventarios As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLada As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMovil As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMostrarACO As System.Windows.Forms.CheckBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtPrefijo As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtPaginaWeb As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtContacto As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' A DateTimePicker always holds a date in Value, so it cannot stand for no date unless
    ''' ShowCheckBox is used; assigning a Value outside MinDate to MaxDate throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents dtpFechaDeInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TabTraspasos As System.Windows.Forms.TabPage
    Friend WithEvents TabVarios As System.Windows.Forms.TabPage
    Friend WithEvents TabSAT As System.Windows.Forms.TabPage
    ''' <summary>
    ''' If ThreeState is turned on, a CheckBox can reach CheckState.Indeterminate, and in that state
    ''' Checked still reads True, so code that needs three outcomes has to read CheckState rather
    ''' than Checked.
    ''' </summary>
    Friend WithEvents chkActivo As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkExpedidor As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a TextBox, not a DateTimePicker, so any date in it is plain text; turning it back
    ''' into a date depends on how it was written and on the current culture's format.
    ''' </summary>
    Friend WithEvents txtFechaDeActualizacion As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Button whose Enabled is False raises no Click from the user and ignores PerformClick, so
    ''' enabling and disabling btnAceptar, btnNuevo, btnCancelar, btnBorrar and btnModificar decides
    ''' which of their handlers can run.
    ''' </summary>
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnNuevo As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents txtDevolucionesProveedor As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' The consecutivo and points boxes hold numbers as text; CInt or CDec on an empty or
    ''' non-numeric Text throws InvalidCastException, so a value needs a check such as
    ''' Integer.TryParse before it is converted.
    ''' </summary>
    Friend WithEvents txtConsecutivoVentas As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoTraspasos As System.Windows.Forms.TextBox
    Friend WithEvents txtConsecutivoPedidos As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoCotizaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtRutaDeReportesAlterna As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtRutaDeReportes As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents chkFacturasEnFormaContinua As System.Windows.Forms.CheckBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtPuntosNivelSecundario As System.Windows.Forms.TextBox
    Friend WithEvents txtPuntosNivelPrimario As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtPesosNivelSecundario As System.Windows.Forms.TextBox
    Friend WithEvents txtPesosNivelPrimario As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents chkManejarSistemaDePuntos As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUsuariosCajas As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtUsuariosAdministracion As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRequiereAutorizacionParaModificacionDePrecio As System.Windows.Forms.CheckBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtGrupoQueAutorizaModificacionDePrecio As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDctoModEnLaVenta As System.Windows.Forms.CheckBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents chkAplTeniendoAdeudo As System.Windows.Forms.CheckBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents chkDctoPorCliente As System.Windows.Forms.CheckBox
    Friend WithEvents chkAplSobreOtrasPromociones As System.Windows.Forms.CheckBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents chkVerDctosEnCapDeFact As System.Windows.Forms.CheckBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents chkModificarExCatDeProd As System.Windows.Forms.CheckBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents btnBorrarCdMEntradaProductos As System.Windows.Forms.Button
    ''' <summary>
    ''' For each ComboBox, SelectedIndex is -1 while no item is chosen, and using that value as an
    ''' index into any array throws IndexOutOfRangeException, so it has to be checked before use.
    ''' </summary>
    Friend WithEvents cboCdMEntradaProductos As System.Windows.Forms.ComboBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents btnBorraCdMSalidaVentas As System.Windows.Forms.Button
    Friend WithEvents cboCdMSalidaVentas As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents btnBorraCdMEntradaVentas As System.Windows.Forms.Button
    Friend WithEvents cboCdMEntradaVentas As System.Windows.Forms.ComboBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents btnBorraTdDSalidaVentas As System.Windows.Forms.Button
    Friend WithEvents cboTdDSalidaVentas As System.Windows.Forms.ComboBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents txtVerificaContraseña As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents txtContraseña As System.Windows.Forms.TextBox
    Friend WithEvents btnBorraTdDEntradaVentas As System.Windows.Forms.Button
    Friend WithEvents cboTdDEntradaVentas As System.Windows.Forms.ComboBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents btnBorraTdDInvFisico As System.Windows.Forms.Button
    Friend WithEvents cboTdDInvFisico As System.Windows.Forms.ComboBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents btnBorraCdMSalidaInvFisico As System.Windows.Forms.Button
    Friend WithEvents cboCdMSalidaInvFisico As System.Windows.Forms.ComboBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents btnBorraCdMEntradaInvFisico As System.Windows.Forms.Button
    Friend WithEvents cboCdMEntradaInvFisico As System.Windows.Forms.ComboBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents chkTraspasos As System.Windows.Forms.CheckBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents btnBorraTdDEntradaTraspaso As System.Windows.Forms.Button
    Friend WithEvents cboTdDEntradaTraspaso As System.Windows.Forms.ComboBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents btnBorraCdMEntradaTraspaso As System.Windows.Forms.Button
    Friend WithEvents cboCdMEntradaTraspaso As System.Windows.Forms.ComboBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txtNombreArchivoKey As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreArchivoCer As System.Windows.Forms.TextBox
    Friend WithEvents btnQuitarNumeroCer As System.Windows.Forms.Button
    Friend WithEvents chkCotizacionHT As System.Windows.Forms.CheckBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents tbCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' fgTimbres is a ComponentOne C1FlexGrid, whose cells are read and written through the grid by
    ''' row and column, as fgTimbres(row, t_Cantidad); its fixed rows and columns share that index
    ''' range, so whether t_Paquete (0) lands on data depends on Cols.Fixed.
    ''' </summary>
    Friend WithEvents fgTimbres As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnValidaEmitirFacturas As System.Windows.Forms.Button
    Friend WithEvents btnBuscarRutaXML As System.Windows.Forms.Button
    Friend WithEvents txtRutaXML As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarRutaPDF As System.Windows.Forms.Button
    Friend WithEvents txtRutaPDF As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarRutaLOGS As System.Windows.Forms.Button
    Friend WithEvents txtRutaLOGS As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtRegimen As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtRFCCteGenerico As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreCteGenerico As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarCteGenerico As System.Windows.Forms.Button
    Friend WithEvents txtClienteGenerico As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents lblAnchoTicketMM As System.Windows.Forms.Label
    Friend WithEvents lblAnchoTicket As System.Windows.Forms.Label
    Friend WithEvents chkAnchoTicket As System.Windows.Forms.CheckBox
    Friend WithEvents btnBuscarRegimen As System.Windows.Forms.Button
    Friend WithEvents txtRegimenFiscal As System.Windows.Forms.TextBox
    Friend WithEvents lblPersonaFM As System.Windows.Forms.Label
    ''' <summary>
    ''' A DataGridView's Columns collection does not include the row header, so gc_Registro (0) is
    ''' the first real column and a cell is reached as dgvCuentasBancarias.Rows(r).Cells(gc_RFC).
    ''' </summary>
    Friend WithEvents dgvCuentasBancarias As System.Windows.Forms.DataGridView
    Friend WithEvents dgvRegistro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvClaveDeBanco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvBanco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvRFC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDocumento As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A button column raises no Button.Click; a click in it raises CellContentClick and CellClick
    ''' on dgvCuentasBancarias with e.ColumnIndex equal to gc_Borrar (5), and a header click arrives
    ''' with e.RowIndex -1, which must not be used as a row.
    ''' </summary>
    Friend WithEvents dgvBorrar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents btnAgregarCuentas As System.Windows.Forms.Button
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSerieRetenciones As System.Windows.Forms.TextBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoRetenciones As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieTraslados As System.Windows.Forms.TextBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoTraslados As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieCDP As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoCDP As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieNDC As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoNDC As System.Windows.Forms.TextBox
    Friend WithEvents txtSerieFacturas As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents txtConsecutivoFacturas As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents TabTimbresSAT As System.Windows.Forms.TabPage
    Friend WithEvents txtNombreArchivoPFX As System.Windows.Forms.TextBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents btnQuitarArchivoPFX As System.Windows.Forms.Button
    Friend WithEvents btnCargarArchivoPFX As System.Windows.Forms.Button
    ''' <summary>
    ''' A TextBox limits typed input to MaxLength characters, 32767 by default, but text assigned
    ''' from code is not cut to that limit.
    ''' </summary>
    Friend WithEvents txtArchivoPFX As System.Windows.Forms.TextBox
    Friend WithEvents Label110 As System.Windows.Forms.Label

#Region "Declaraciones"

    ''' <summary>
    ''' Holds one of the five state constants below. As an Integer field it starts at 0, which is
    ''' EnEspera.
    ''' </summary>
    Private ProcesoDeOperacion As Integer

    ''' <summary>
    ''' States 0 through 4 must stay distinct; a new state needs a value not already used here.
    ''' </summary>
    Private Const EnEspera As Integer = 0
    ''' <summary>
    ''' Being Const, the state values cannot change at run time; a Select Case on ProcesoDeOperacion
    ''' with one Case per constant plus a Case Else would catch any value outside 0 to 4.
    ''' </summary>
    Private Const BuscandoRegistro As Integer = 1
    Private Const AgregandoRegistro As Integer = 2
    Private Const ModificandoRegistro As Integer = 3
    Private Const BorrandoRegistro As Integer = 4

    ''' <summary>
    ''' Section indexes 0 through 8 give nine values for ten declared tab pages, and TabTimbresSAT
    ''' has no constant of its own.
    ''' </summary>
    Private Const frmGenerales As Integer = 0
    ''' <summary>
    ''' The section constants follow the declaration order of the tab page fields, and pairing goes
    ''' by position, not by name: frmGenerales (0) goes with TabDatosPersonales, the first page
    ''' declared, frmConsecutivos (1) with TabConsecutivos, and frmSAT (8) with TabSAT, the ninth.
    ''' </summary>
    Private Const frmConsecutivos As Integer = 1
    Private Const frmConfiguracion As Integer = 2
    Private Const frmProductos As Integer = 3
    Private Const frmVentas As Integer = 4
    Private Const frmInventarios As Integer = 5
    Private Const frmTraspasos As Integer = 6
    Private Const frmVarios As Integer = 7
    ''' <summary>
    ''' frmSAT (8) is the highest section index, so a tab index of 9, which by declaration order is
    ''' TabTimbresSAT, matches none of these constants.
    ''' </summary>
    Private Const frmSAT As Integer = 8

    ''' <summary>
    ''' Direction codes start at 1, so 0 is neither entrada nor salida.
    ''' </summary>
    Private Const tdm_Entrada As Integer = 1
    ''' <summary>
    ''' Only the codes 1 and 2 exist, so any other code, such as 3 or a negative value, matches
    ''' neither tdm_Entrada nor tdm_Salida.
    ''' </summary>
    Private Const tdm_Salida As Integer = 2

    ''' <summary>
    ''' Column indexes for the bank accounts grid. The column fields dgvRegistro through dgvBorrar
    ''' are declared in this same order, so reordering one set means changing the other. gc_Columnas
    ''' is a count of 6, one past the last index gc_Borrar (5), and is not a column.
    ''' </summary>
    Private Const gc_Registro As Integer = 0
    ''' <summary>
    ''' The constant names and the column field names differ, so match them by index: gc_Banco (1)
    ''' goes with dgvClaveDeBanco, gc_NombreBanco (2) with dgvBanco, and gc_Cuenta (4) with
    ''' dgvDocumento.
    ''' </summary>
    Private Const gc_Banco As Integer = 1
    Private Const gc_NombreBanco As Integer = 2
    Private Const gc_RFC As Integer = 3
    Private Const gc_Cuenta As Integer = 4
    Private Const gc_Borrar As Integer = 5
    ''' <summary>
    ''' A loop For c = 0 To gc_Columnas - 1 covers indexes 0 through 5, and setting ColumnCount to
    ''' gc_Columnas gives exactly the six columns named above.
    ''' </summary>
    Private Const gc_Columnas As Integer = 6

    ''' <summary>
    ''' These stream fields live as long as the control. Each opened stream must be closed or
    ''' disposed, or the file stays locked and buffered writes may not reach disk.
    ''' </summary>
    Private wFile As System.IO.FileStream
    ''' <summary>
    ''' The byte arrays for the key, certificate and PFX files start as Nothing until a file is read
    ''' into them. Check for Nothing before taking Length or writing them out.
    ''' </summary>
    Private binarioKey() As Byte
    ''' <summary>
    ''' With no As clause, NumCertificado is an Object and starts as Nothing.
    ''' </summary>
    Private NumCertificado
    ''' <summary>
    ''' Reading a certificate file of zero bytes yields an array whose Length is 0 yet is not
    ''' Nothing, so an empty file and a file never read are two separate cases.
    ''' </summary>
    Private binarioCer() As Byte
    ''' <summary>
    ''' Arrays are reference types, so assigning binarioPFX to another variable shares the same
    ''' bytes and changing one changes both; Clone gives a separate copy.
    ''' </summary>
    Private binarioPFX() As Byte
    ''' <summary>
    ''' FileStream.Length is a Long, so fLen matches it. A Byte array takes an Integer size, so a
    ''' file above 2,147,483,647 bytes cannot fit in one array.
    ''' </summary>
    Private fLen As Long

    ''' <summary>
    ''' A StreamWriter buffers text and writes it to the stream only on Flush, Close or Dispose, and
    ''' closing or disposing the writer also closes the stream beneath it, so a FileStream handed to
    ''' it cannot be used afterwards.
    ''' </summary>
    Private objStreamWriter As System.IO.StreamWriter
    ''' <summary>
    ''' StreamReader.ReadLine returns Nothing once the end of the stream is reached, which is how a
    ''' line-by-line read loop knows to stop.
    ''' </summary>
    Private objStreamReader As System.IO.StreamReader

    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until ReDim. Reading Length or
    ''' an element before then throws NullReferenceException.
    ''' </summary>
    Private ArrCdMxE() As Integer 'Arreglo de las clases de movimiento de entrada
    ''' <summary>
    ''' ReDim without Preserve discards whatever ArrCdMxS held, while ReDim Preserve keeps the
    ''' contents but can only resize the last dimension.
    ''' </summary>
    Private ArrCdMxS() As Integer 'Arreglo de las clases de movimineto de salida
    ''' <summary>
    ''' The bound in ReDim is the last index, not a count, so ReDim ArrTdD(2) gives the three
    ''' indexes 0, 1 and 2, and each element not yet assigned holds 0.
    ''' </summary>
    Private ArrTdD() As Integer 'Arreglo de los documentos

    ''' <summary>
    ''' As a String field this starts as Nothing; Len() of it returns 0, but an instance call such
    ''' as .Length or .Trim throws NullReferenceException until a value is assigned.
    ''' </summary>
    Private CodigoDeAutorizacionBELTAVEL As String

    ''' <summary>
    ''' Column indexes for fgTimbres. t_Columnas is a count of 8, one past the last index
    ''' t_NotificarCuandoQueden (7), so it serves as a bound and never as a column.
    ''' </summary>
    Private Const t_Paquete As Integer = 0
    Private Const t_FechaDeSolicitud As Integer = 1
    Private Const t_Cantidad As Integer = 2
    Private Const t_Utilizados As Integer = 3
    ''' <summary>
    ''' The indexes run 0 to 7 with no gaps, so inserting a column means shifting every later
    ''' constant: a new column at 4 moves t_Disponibles to 5, t_NotificarCuandoQueden to 8 and
    ''' t_Columnas to 9.
    ''' </summary>
    Private Const t_Disponibles As Integer = 4
    Private Const t_FechaUltTimbre As Integer = 5
    Private Const t_PaqueteVigente As Integer = 6
    Private Const t_NotificarCuandoQueden As Integer = 7
    Private Const t_Columnas As Integer = 8


#End Region
End Class
