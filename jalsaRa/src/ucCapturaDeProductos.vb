' Declares the controls and working state of a designer-built user control for entering invoice
' products. It holds a product grid, two tax grids for transferred and withheld taxes on a tab
' control, a group of text boxes and a unit combo for capturing one item by hand, and selectors
' for warehouse and document type. Private fields hold references into an
' mdlCFDI3_3.Comprobante3_3 structure, from the document and its parties down to concept taxes,
' customs data and parts. Unsized arrays hold tax and unit data. Integer constants give each
' grid's column positions so cells can be indexed by name.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucCapturaDeProductos
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, methods of this class can attach to them with Handles
    ''' clauses, and assigning a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnSiguiente As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpTraslados As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The nine columns of this grid have generic designer names, so the it_ constants are the
    ''' readable way to reach them; the checkbox column is third, at index 2.
    ''' </summary>
    Friend WithEvents dgvImpuestosT As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tpRetenciones As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The nine IR-prefixed columns are declared in the same order as the ir_ constants, from
    ''' IRImpuesto at 0 to IRLocalOFederal at 8, with the IncluirImpuesto checkbox at 2.
    ''' </summary>
    Friend WithEvents dgvImpuestosR As System.Windows.Forms.DataGridView
    Friend WithEvents IRImpuesto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IRPorcentaje As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IncluirImpuesto As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IRDescripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IRRangoOFijo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IRValorMinimo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IRValorMaximo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IRFactor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IRLocalOFederal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbImpuestosR As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is a C1List combo, not the standard ComboBox used for cboCClaveDeUnidad, so its
    ''' properties and events follow that library's API.
    ''' </summary>
    Friend WithEvents cboAlmacenes As C1.Win.C1List.C1Combo
    Friend WithEvents tbNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents rbFactura As System.Windows.Forms.RadioButton
    Friend WithEvents rbNota As System.Windows.Forms.RadioButton
    Friend WithEvents txtTotImpRet As System.Windows.Forms.TextBox
    Friend WithEvents txtTotImpTra As System.Windows.Forms.TextBox
    Friend WithEvents btnValidarProductos As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These three checkboxes share their name suffixes with gp_Een0EmasP, gp_EmasP and gp_Omitir,
    ''' and each of those constants indexes a checkbox column in the product grid.
    ''' </summary>
    Friend WithEvents chbEen0EmasP As System.Windows.Forms.CheckBox
    Friend WithEvents chbEmasP As System.Windows.Forms.CheckBox
    Friend WithEvents chbOmitir As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The product-grid columns are declared in gp_ order, from Secuencia at 0 to Procesado at 17.
    ''' </summary>
    Friend WithEvents Secuencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NoIdentificacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CveUnidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Unidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioUnitario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpuestoR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpuestoT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClaveProdServ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Omitir As System.Windows.Forms.DataGridViewCheckBoxColumn
    ''' <summary>
    ''' A DataGridViewButtonColumn raises no Click event of its own; presses arrive through the
    ''' owning grid's CellContentClick, with the column index identifying this column.
    ''' </summary>
    Friend WithEvents Buscar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Existencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExistenciaMasProducto As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents RestaurarYAgregarAExistencias As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Procesado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gbCapturaP As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    ''' <summary>
    ''' The quantity, unit price and total boxes hold text, so any arithmetic on them needs a
    ''' numeric parse first.
    ''' </summary>
    Friend WithEvents tbCCantidad As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tbCDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents tbCNoIdentificacion As System.Windows.Forms.TextBox
    Friend WithEvents btnIngresar As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents tbCTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents tbCPUnitario As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnHomologarCodigos As System.Windows.Forms.Button
    Friend WithEvents cboCClaveDeUnidad As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The payment columns are declared in gdp_ order, from NumeroDePago at 0 to Observaciones at
    ''' 8.
    ''' </summary>
    Friend WithEvents NumeroDePago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaProgramada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImporteProgramado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FormaDePago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Banco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroDeOperacion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FechaDePago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportePagado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Observaciones As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tbPeriodoDeTiempo As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents tbCuenta As System.Windows.Forms.TextBox

    ''' <summary>
    ''' When RaiseEvent is used on this event and no handler is attached, the call does nothing.
    ''' </summary>
    Public Event CerrarElControl As CerrarElControlEventHandler

    ''' <summary>
    ''' The nesting of these type names follows the comprobante's layout: related documents inside
    ''' the comprobante, and taxes, customs data, property account, complement and parts inside a
    ''' concept.
    ''' </summary>
    Private Comprobante As mdlCFDI3_3.Comprobante3_3
    Private Relacionados As mdlCFDI3_3.Comprobante3_3.Relacionados3_3
    Private Relacionado As mdlCFDI3_3.Comprobante3_3.Relacionados3_3.Relacionado3_3
    Private Emisor As mdlCFDI3_3.Comprobante3_3.Emisor3_3
    Private Receptor As mdlCFDI3_3.Comprobante3_3.Receptor3_3
    Private Concepto As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3
    ''' <summary>
    ''' ConImpT and ConImpR are the concept-level tax types, while ImpT and ImpR further down are
    ''' the document-level types under Impuestos3_3, so the two pairs are not interchangeable.
    ''' </summary>
    Private ConImpT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Traslados3_3.Traslado3_3
    Private ConImpR As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Impuestos3_3.Retenciones3_3.Retencion3_3
    Private ConIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.InformacionAduanera3_3
    Private ConCP As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.CuentaPredial3_3
    Private ConCC As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.ComplementoConcepto3_3
    Private ConPT As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3
    Private ConPTIA As mdlCFDI3_3.Comprobante3_3.Conceptos3_3.Concepto3_3.Parte3_3.InformacionAduanera3_3
    Private Impuestos As mdlCFDI3_3.Comprobante3_3.Impuestos3_3
    Private ImpR As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Retenciones3_3.Retencion3_3
    Private ImpT As mdlCFDI3_3.Comprobante3_3.Impuestos3_3.Traslados3_3.Traslado3_3
    Private Complemento As mdlCFDI3_3.Comprobante3_3.Complementos3_3
    Private Addenda As mdlCFDI3_3.Comprobante3_3.Addenda3_3

    ''' <summary>
    ''' Four distinct codes from 0 to 3; tdc_Ninguno at 0 is the code that selects none of the other
    ''' three.
    ''' </summary>
    Const tdc_Ninguno As Integer = 0
    Const tdc_Cantidad As Integer = 1
    Const tdc_PUnitario As Integer = 2
    Const tdc_Total As Integer = 3
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until a ReDim or an assignment;
    ''' reading Length or an element before then throws NullReferenceException.
    ''' </summary>
    Dim ArrPDT() As Integer
    Dim ArrEquivalencias() As Integer
    Dim ArrMedida() As String
    Dim ArrPorImpTra() As Decimal
    Dim ArrImpImpTra() As Decimal
    Dim ArrNomImpTra() As String
    ''' <summary>
    ''' This layout has two columns: gr_Numero at 0 and gr_Descripcion at 1, with gr_Columnas giving
    ''' the count of 2.
    ''' </summary>
    Const gr_Numero As Integer = 0
    Const gr_Descripcion As Integer = 1
    Const gr_Columnas As Integer = 2

    ''' <summary>
    ''' Tab indexes run from 0 to 2, and tp_CantidadTabs is one past the last, giving 3.
    ''' </summary>
    Const tp_Productos As Integer = 0
    Const tp_Pagos As Integer = 1
    Const tp_VInformacion As Integer = 2
    Const tp_CantidadTabs As Integer = 3

    ''' <summary>
    ''' Column indexes for dgvImpuestosR; ir_Columnas equals the count of nine because the indexes
    ''' start at 0.
    ''' </summary>
    Const ir_Impuesto As Integer = 0
    Const ir_Porcentaje As Integer = 1
    Const ir_IncluirImpuesto As Integer = 2
    Const ir_Descripcion As Integer = 3
    Const ir_RangoOFijo As Integer = 4
    Const ir_ValorMinimo As Integer = 5
    Const ir_ValorMaximo As Integer = 6
    Const ir_Factor As Integer = 7
    Const ir_LocalOFederal As Integer = 8
    Const ir_Columnas As Integer = 9

    ''' <summary>
    ''' These have the same values as the ir_ constants, so one column index works on both tax
    ''' grids; for example, index 7 is the factor column in each.
    ''' </summary>
    Const it_Impuesto As Integer = 0
    Const it_Porcentaje As Integer = 1
    Const it_IncluirImpuesto As Integer = 2
    Const it_Descripcion As Integer = 3
    Const it_RangoOFijo As Integer = 4
    Const it_ValorMinimo As Integer = 5
    Const it_ValorMaximo As Integer = 6
    Const it_Factor As Integer = 7
    Const it_LocalOFederal As Integer = 8
    Const it_Columnas As Integer = 9

    ''' <summary>
    ''' Each gp_ value is the position of a product-grid column; gp_Columnas, at 18, is one past
    ''' Procesado's 17 and so equals the column count.
    ''' </summary>
    Const gp_Secuencia As Integer = 0
    Const gp_NoIdentificacion As Integer = 1
    Const gp_Descripcion As Integer = 2
    Const gp_Cantidad As Integer = 3
    Const gp_CveUnidad As Integer = 4
    Const gp_Unidad As Integer = 5
    Const gp_PrecioUnitario As Integer = 6
    Const gp_Descuento As Integer = 7
    Const gp_ImpuestoR As Integer = 8
    Const gp_ImpuestoT As Integer = 9
    Const gp_Total As Integer = 10
    ''' <summary>
    ''' Some names differ from their columns: gp_ClaveSAT indexes the ClaveProdServ column, gp_EmasP
    ''' indexes ExistenciaMasProducto, and gp_Een0EmasP indexes RestaurarYAgregarAExistencias.
    ''' </summary>
    Const gp_ClaveSAT As Integer = 11
    Const gp_Omitir As Integer = 12
    Const gp_Buscar As Integer = 13
    Const gp_Existencia As Integer = 14
    Const gp_EmasP As Integer = 15
    Const gp_Een0EmasP As Integer = 16
    Const gp_Procesado As Integer = 17
    Const gp_Columnas As Integer = 18

    ''' <summary>
    ''' Column indexes for the payment-schedule columns; gdp_Columnas is 9, one past Observaciones
    ''' at 8.
    ''' </summary>
    Const gdp_NumeroDePago As Integer = 0
    Const gdp_FechaProgramada As Integer = 1
    Const gdp_ImporteProgramado As Integer = 2
    Const gdp_FormaDePago As Integer = 3
    Const gdp_Banco As Integer = 4
    Const gdp_NumeroDeOperacion As Integer = 5
    Const gdp_FechaDePago As Integer = 6
    Const gdp_ImportePagado As Integer = 7
    Const gdp_Observaciones As Integer = 8
    Const gdp_Columnas As Integer = 9

End Class
