' Declares the controls and private state of a Windows Forms user control for keeping product
' records, with tab pages, grids, combo boxes, text boxes and buttons. Imports evdeRia lets that
' namespace's members be used without qualifying them. Every control is a Friend WithEvents field,
' so methods can attach to it with Handles clauses, and other code in the assembly can reach it.
' Below the controls sit private arrays that start unsized, and integer constants that name index
' positions in three groups, each with its own count or bound constant.
Imports evdeRia


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ucMantProductos33
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A WithEvents field rewires its Handles-bound methods whenever a new instance is assigned to
    ''' it, so replacing a control here keeps its event handlers attached. Setting it to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents btnCancelar As Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents imgG3S As PictureBox
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnNuevo As Button
    Friend WithEvents btnCopiar As Button
    Friend WithEvents btnMultiplicar As Button
    Friend WithEvents txtFechaDeActualizacion As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtUsuario As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents tabProductos As TabControl
    Friend WithEvents pagFotografia As TabPage
    Friend WithEvents pbFotografia As PictureBox
    Friend WithEvents btnQuitarImagen As Button
    Friend WithEvents btnImagenDeArchivo As Button
    Friend WithEvents btnAgregarImagen As Button
    Friend WithEvents pagProducto As TabPage
    Friend WithEvents btnBorrarMarca As Button
    Friend WithEvents cmbFamilia As ComboBox
    Friend WithEvents btnFamilia As Button
    Friend WithEvents cmbDepartamento As ComboBox
    Friend WithEvents btnDepartamento As Button
    Friend WithEvents cmbMarca As ComboBox
    Friend WithEvents btnMarca As Button
    Friend WithEvents cmbMedida As ComboBox
    Friend WithEvents btnMedida As Button
    Friend WithEvents txtContenido As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbPresentacion As ComboBox
    Friend WithEvents btnPresentacion As Button
    Friend WithEvents txtCodigoAlterno As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents pagCaracteristicas As TabPage
    Friend WithEvents cmbTalla As ComboBox
    Friend WithEvents btnTalla As Button
    Friend WithEvents cmbColor As ComboBox
    Friend WithEvents btnColor As Button
    Friend WithEvents txtModelo As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents pagPrecio As TabPage
    ''' <summary>
    ''' Grid whose column fields include NumeroDeLista, Porcentaje, Signo, CantidadDeProducto and
    ''' the two button columns declared further down.
    ''' </summary>
    Friend WithEvents dgvLdP As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cmbTipoDeMoneda As ComboBox
    Friend WithEvents btnTipoDeMoneda As Button
    Friend WithEvents btnAgregarLista As Button
    Friend WithEvents lblMensaje As Label
    Friend WithEvents grpCosto As GroupBox
    Friend WithEvents txtCostoUnitario As TextBox
    Friend WithEvents txtDcto5 As TextBox
    Friend WithEvents txtDcto4 As TextBox
    Friend WithEvents txtDcto3 As TextBox
    Friend WithEvents txtDcto2 As TextBox
    Friend WithEvents txtDcto1 As TextBox
    Friend WithEvents txtPrecioDeLista As TextBox
    Friend WithEvents pagStock As TabPage
    Friend WithEvents grpNumerosDeSerie As GroupBox
    Friend WithEvents btnBorrarSerie As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents Label50 As Label
    Friend WithEvents dgvSeriesRegistradas As DataGridView
    Friend WithEvents txtNumeroDeSerie As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents txtCantidadDeNumeros As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents btnBorrarProveedor As Button
    Friend WithEvents cmbProveedor As ComboBox
    Friend WithEvents btnProveedor As Button
    Friend WithEvents txtLFactura As TextBox
    Friend WithEvents txtNFactura As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents chkManejaNumerosDeSerie As CheckBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents txtAnaquel As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents txtExistencia As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents txtStockMaximo As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txtStockMinimo As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents pagKit As TabPage
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents btnBorrarKit As Button
    Friend WithEvents dgvProductosKit As DataGridView
    ''' <summary>
    ''' Text columns are declared as fields so code can refer to a column by name rather than by
    ''' position.
    ''' </summary>
    Friend WithEvents Producto As DataGridViewTextBoxColumn
    Friend WithEvents Nombre As DataGridViewTextBoxColumn
    Friend WithEvents Cantidad As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents btnIrProductoKit As Button
    Friend WithEvents btnOkKit As Button
    Friend WithEvents txtCantidadKit As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents txtNombreKit As TextBox
    Friend WithEvents btnBuscarKit As Button
    Friend WithEvents txtProductoKit As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents pagPrecioSugerido As TabPage
    Friend WithEvents GroupBox14 As GroupBox
    Friend WithEvents lblUTSMayoreo As Label
    Friend WithEvents lblUXPSMayoreo As Label
    Friend WithEvents rbtnPorcentajeDeIncremento As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents chkKitArmado As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chkProductoCancelado As CheckBox
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnBuscar As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents btnBorrar As Button
    Friend WithEvents btnModificar As Button
    ''' <summary>
    ''' The file dialog's ShowDialog result tells whether the user picked a file. Only an OK result
    ''' leaves a usable FileName.
    ''' </summary>
    Friend WithEvents ofd As OpenFileDialog
    ''' <summary>
    ''' One ToolTip component can carry hint text for many controls, each set with SetToolTip.
    ''' </summary>
    Friend WithEvents TTip As ToolTip
    Friend WithEvents btnBuscarSP As Button
    Friend WithEvents txtSubProducto As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtProductoS1 As TextBox
    Friend WithEvents btnBuscarPS1 As Button
    Friend WithEvents Label27 As Label
    Friend WithEvents txtDescripcionPS1 As TextBox
    Friend WithEvents txtDescripcionPS3 As TextBox
    Friend WithEvents txtProductoS3 As TextBox
    Friend WithEvents btnBuscarPS3 As Button
    Friend WithEvents Label30 As Label
    Friend WithEvents txtDescripcionPS2 As TextBox
    Friend WithEvents txtProductoS2 As TextBox
    Friend WithEvents btnBuscarPS2 As Button
    Friend WithEvents Label29 As Label
    Friend WithEvents txtNombreSubProducto As TextBox
    ''' <summary>
    ''' These column fields belong to the price-list grid's column set. Cells are read by column
    ''' name or index, so renaming a field changes what code can reference.
    ''' </summary>
    Friend WithEvents NumeroDeLista As DataGridViewTextBoxColumn
    Friend WithEvents Porcentaje As DataGridViewTextBoxColumn
    Friend WithEvents Signo As DataGridViewTextBoxColumn
    Friend WithEvents CantidadDeProducto As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicking a DataGridViewButtonColumn cell does not raise Click. It raises the grid's
    ''' CellContentClick, and the column index tells which button was pressed.
    ''' </summary>
    Friend WithEvents EditarLista As DataGridViewButtonColumn
    Friend WithEvents BorrarLista As DataGridViewButtonColumn
    Friend WithEvents txtProducto As TextBox
    ''' <summary>
    ''' Embedded user control of a type from the clsCapturarPrecios namespace. It is held like any
    ''' other control and can raise its own events through WithEvents.
    ''' </summary>
    Friend WithEvents UcCapturarPrecios1 As clsCapturarPrecios.ucCapturarPrecios
    Friend WithEvents txtLdPSeleccionada As TextBox
    Friend WithEvents txtTabDePrecios As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents btnBuscarClaveProdSAT As Button
    Friend WithEvents txtCveProductoSAT As TextBox
    Friend WithEvents txtDescProductoSAT As TextBox
    Friend WithEvents lblProductoCancelado As Label
    Friend WithEvents btnEditarImagen As Button
    ''' <summary>
    ''' An ImageList keeps images at a fixed ImageSize. A ListView draws them by index or key once
    ''' the list is assigned as its image list.
    ''' </summary>
    Friend WithEvents ilImagenes As ImageList
    Friend WithEvents lvImagenes As ListView
    Friend WithEvents gbInformacionWeb As GroupBox
    Friend WithEvents btnInformacionTecnicaPDF As Button
    Friend WithEvents txtInformacionTecnicaPDF As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents btnInstructivoPDF As Button
    Friend WithEvents txtInstructivoPDF As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents txtDescripcionEspecifica As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents pagImagenesWeb As TabPage
    Friend WithEvents pbImagenWeb As PictureBox
    Friend WithEvents btnQuitarImagenWeb As Button
    Friend WithEvents btnImagenDeArchivoWeb As Button
    Friend WithEvents chbMostrarImagenes As CheckBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtSiNoMostrarPrecio As TextBox
    Friend WithEvents lblMostrarPrecio As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents chbMostrarPrecio As CheckBox
    Friend WithEvents Label51 As Label
    Friend WithEvents cbInformacionTecnicaPDF As ComboBox
    Friend WithEvents cbInstructivoPDF As ComboBox
    Friend WithEvents chbMostrarFotografia As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label52 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents Label54 As Label

    ''' <summary>
    ''' Arrays declared with empty parentheses are Nothing until ReDim or an assignment sizes them.
    ''' Indexing them or reading Length before that throws a NullReferenceException. ReDim without
    ''' Preserve also drops any earlier contents.
    ''' </summary>
    Private ArrPresentacion() As Integer
    Private ArrMedida() As String
    Private ArrMarca() As Integer
    Private ArrDepartamento() As Integer
    Private ArrFamilia() As Integer
    Private ArrProveedor() As Integer
    Private ArrColor() As Integer
    Private ArrTalla() As Integer
    Private ArrTipoDeMoneda() As String
    Private ArrTdMC() As Decimal
    Private ArrTdMV() As Decimal
    Private ArrTdMDec() As Integer
    ''' <summary>
    ''' An Object array lets each element hold a value of any type, or Nothing. Code reading an
    ''' element must convert it before using it as a number or string.
    ''' </summary>
    Private ArrTdMPV() As Object
    ''' <summary>
    ''' Two-dimensional array. ReDim Preserve can only grow the last dimension, so rows that must
    ''' keep their data while growing have to be laid out along that dimension.
    ''' </summary>
    Private ArrNumDeSerie(,) As String
    Private ArrLDP() As Integer
    Private ArrPorcentajesG() As Integer
    Private ArrPorImpRet() As Decimal
    Private ArrNomImpRet() As String
    Private ArrPorImpTra() As Decimal
    Private ArrImpImpTra() As Decimal
    Private ArrNomImpTra() As String
    Private ArrNImagenes() As String
    ''' <summary>
    ''' Typed as Object, so it starts as Nothing and can hold either a number or Nothing. Comparing
    ''' or adding to it before assignment works on Nothing, not on zero.
    ''' </summary>
    Private NumRegistro As Object

    ''' <summary>
    ''' The six ns_ positions run from 0 to 5, so ns_Columnas (6) equals their count. If it is used
    ''' as a VB upper bound, as in ReDim a(n, ns_Columnas), each row gets seven slots, 0 through 6,
    ''' and slot 6 has no name.
    ''' </summary>
    Private Const ns_Columnas As Integer = 6
    Private Const ns_Registro As Integer = 0
    Private Const ns_Serie As Integer = 1
    Private Const ns_Vendido As Integer = 2
    Private Const ns_Devuelto As Integer = 3
    Private Const ns_Cancelado As Integer = 4
    Private Const ns_RegistroExt As Integer = 5

    ''' <summary>
    ''' The three pk_ positions run from 0 to 2, while pk_Columnas is 2, the same value as
    ''' pk_Cantidad. Used as a VB upper bound, as in ReDim a(n, pk_Columnas), it yields exactly the
    ''' three slots 0, 1 and 2.
    ''' </summary>
    Private Const pk_Columnas As Integer = 2
    Private Const pk_Producto As Integer = 0
    Private Const pk_Descripcion As Integer = 1
    Private Const pk_Cantidad As Integer = 2

    ''' <summary>
    ''' The fg_ positions run from 0 (fg_Lista) to 18 (fg_CantidadFinal), nineteen in all. Adding a
    ''' position means renumbering the ones after it and raising fg_Columnas, or every later index
    ''' shifts out of step.
    ''' </summary>
    Private Const fg_Lista As Integer = 0
    Private Const fg_PrecioDeVenta As Integer = 1
    Private Const fg_DiferenciaGeneral As Integer = 2
    Private Const fg_DiferenciaLDP As Integer = 3
    Private Const fg_PUtilidad As Integer = 4
    Private Const fg_PDescuento As Integer = 5
    Private Const fg_IDescuento As Integer = 6
    Private Const fg_ImpRet As Integer = 7
    Private Const fg_ImpTra As Integer = 8
    Private Const fg_PrecioFinal As Integer = 9
    Private Const fg_PrecioMN As Integer = 10
    Private Const fg_ManejarDescuento As Integer = 11
    Private Const fg_AgotarExistencias As Integer = 12
    Private Const fg_FechaInicio As Integer = 13
    Private Const fg_FechaFin As Integer = 14
    Private Const fg_ValorEnPuntos As Integer = 15
    Private Const fg_MostrarEnVentas As Integer = 16
    Private Const fg_CantidadInicial As Integer = 17
    Private Const fg_CantidadFinal As Integer = 18
    ''' <summary>
    ''' fg_Columnas is 19, equal to the count of fg_ positions. It works directly as a column count
    ''' (Columns 0 to 18), but as a VB upper bound it allows one extra slot, 19.
    ''' </summary>
    Private Const fg_Columnas As Integer = 19

End Class
