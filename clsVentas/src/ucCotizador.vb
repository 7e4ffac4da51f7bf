' Declares the controls and the private working state of a Windows Forms user control whose grid
' holds one row per product line, with columns for quantity, unit, unit price, withheld and
' transferred taxes, discount, serial number and points. The WithEvents fields let handlers in the
' other parts of this partial class bind with Handles clauses, and every class-level variable here
' is shared by all of those parts. One public event, txtTotalAPagarChange, lets outside code
' subscribe. The VB alias lets code write, for example, VB.Left, which inside a Control-derived
' class would otherwise resolve to the control's own Left property.
Imports VB = Microsoft.VisualBasic

Imports System.IO
Imports System.Web.Services
Imports System.Data.SqlClient
Imports clsBuscar.ClaseBuscar
Imports clsBuscarXP.ClaseBuscarXP
Imports clsBuscarP.ClaseBuscarP
Imports clsBuscarCotizacion.ClaseBuscarCoti
Imports brireBex.ClaseClientes
Imports aviConsPrecios.ClaseConsultaPrecio
Imports aviConsExistencias.ClaseConsultaExistencias
Imports valvoTra.ClaseVentanasDeSeleccion
Imports evdeRia.ClaseAVI5
Imports clsNumDeSerie.ClaseNumeroDeSerie
Imports clsProcGenerales.ClaseProcGenerales
Imports clsImprimirNotaDeCredito.clsImprimirNotaFactDev
Imports clsFactura.ClaseFactura
Imports clsImprimirNota.ClaseImprimirNota
Imports clsImprimirTicket.ClaseImprimirTicket
Imports AviRptCotizaciones.ClaseImpCotizacion
Imports clsImprimirComprobanteP.ClaseImprimirNotaDeP
Imports AddaRenmeno.Service
Imports clsLevantaPDFXML.Class1
Imports clsCapturarPago.ClaseCapturarPago
Imports clsDesgloseDelIVA.ClaseDesgloseDelIVA

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucCotizador
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means any Handles clause tied to one of these fields follows the field, so
    ''' assigning a new instance to it detaches the handlers from the old control and attaches them
    ''' to the new one.
    ''' </summary>
    Friend WithEvents txtOperacion As System.Windows.Forms.TextBox
    Friend WithEvents txtProcesoDeCaptura As System.Windows.Forms.TextBox
    Friend WithEvents btnRegistrar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPorcentajeDeComision As System.Windows.Forms.TextBox
    Friend WithEvents txtVendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNombreDelVendedor As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarVendedor As System.Windows.Forms.Button
    Friend WithEvents txtNumeroDeOperacion As System.Windows.Forms.TextBox
    Friend WithEvents txtDescuento As System.Windows.Forms.TextBox
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents gbCaptura As System.Windows.Forms.GroupBox
    Friend WithEvents txtCaptura As System.Windows.Forms.TextBox
    Friend WithEvents cboPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents pbFotografiaProducto As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkMostrarDesgloseDePrecios As System.Windows.Forms.CheckBox
    Friend WithEvents chkProcesarManual As System.Windows.Forms.CheckBox
    Friend WithEvents btnDisminuye1 As System.Windows.Forms.Button
    Friend WithEvents btnIncrementa1 As System.Windows.Forms.Button
    Friend WithEvents btnF8 As System.Windows.Forms.Button
    Friend WithEvents btnF7 As System.Windows.Forms.Button
    Friend WithEvents btnF6 As System.Windows.Forms.Button
    Friend WithEvents imgBELTAVEL As System.Windows.Forms.PictureBox
    Friend WithEvents btnF5 As System.Windows.Forms.Button
    Friend WithEvents btnF4 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnF2 As System.Windows.Forms.Button
    Friend WithEvents btnF1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAportacionExcenta As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTotalAPagar As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtImpuestos As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDescuentoPorCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCotizacion As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFechaDeCotizacion As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarCotizacion As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarma As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents txtListaDePrecios As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pbFotografiaCliente As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboSubCliente As System.Windows.Forms.ComboBox
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreDelCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents txtAlmacen As System.Windows.Forms.TextBox
    Friend WithEvents gbPuntos As System.Windows.Forms.GroupBox
    Friend WithEvents txtTotalEnPuntos As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPuntosXVenta1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPuntosXVenta As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPuntosAcumulados As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ttCotizacion As System.Windows.Forms.ToolTip
    Friend WithEvents btnNuevaCotizacion As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents dgvCaja As System.Windows.Forms.DataGridView
    Friend WithEvents txtTotalAPagarO As System.Windows.Forms.TextBox
    Friend WithEvents txtAportacionExcentaO As System.Windows.Forms.TextBox
    Friend WithEvents txtImpuestosO As System.Windows.Forms.TextBox
    Friend WithEvents txtSubTotalO As System.Windows.Forms.TextBox
    Friend WithEvents txtDescuentoPorClienteO As System.Windows.Forms.TextBox
    Friend WithEvents txtPuntosXVentaO As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Field order here does not set the grid's display order; DataGridView shows columns in the
    ''' order they were added to its Columns collection, or by their DisplayIndex.
    ''' </summary>
    Friend WithEvents Secuencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Producto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClaveProdServ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descripcion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Unidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClaveUnidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioPorUnidadCImpuestos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpRet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpTra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioPorUnidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalAPagar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalAPagarCImp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrecioMenosDescuento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumeroDeSerie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpuestosRetenidos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImpuestosTrasladados As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AportacionLibre As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValorSignificativo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListaSeleccionada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValorEnPuntos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PermitirFracciones As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicks on button columns are raised through the grid's CellContentClick or CellClick events,
    ''' not as Click events of a Button, so code reacting to these columns must check the column
    ''' index.
    ''' </summary>
    Friend WithEvents Modificar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Borrar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtRenglones As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Any handler attached with AddHandler or Handles must match the signature of
    ''' txtTotalAPagarChangeEventHandler; raising the event with no subscribers does nothing.
    ''' </summary>
    Public Event txtTotalAPagarChange As txtTotalAPagarChangeEventHandler

    ''' <summary>
    ''' Stays Nothing until code assigns a DataSet, so reads before that point must check for
    ''' Nothing.
    ''' </summary>
    Dim dsInformacion As DataSet

    ''' <summary>
    ''' A StreamWriter holds output in a buffer until it is flushed or closed, and both streams keep
    ''' their file open while alive; because these are fields, whichever code opens them also owns
    ''' closing them.
    ''' </summary>
    Dim objStreamWriter As StreamWriter
    Dim objStreamReader As StreamReader

    'Variables para codigo de precio manual

    Dim cProducto As String
    ''' <summary>
    ''' As class fields rather than locals, these values persist between event handlers, so one
    ''' product line's data survives from one step to the next until it is overwritten; Strings
    ''' start as Nothing and Decimals as 0.
    ''' </summary>
    Dim cClaveProdServ As String
    Dim cDescripcion As String
    Dim cCantidad As Decimal
    Dim cUnidad As String
    Dim cClaveUnidad As String
    Dim cPrecioPorUnidad As Decimal
    Dim cImpRetPU As Decimal
    Dim cImpTraPU As Decimal

    ''' <summary>
    ''' Kept apart from cPrecioPorUnidad and cTotalGlobal, so each pair can hold two different
    ''' amounts for the same line at once.
    ''' </summary>
    Dim cPrecioPorUnidadSI As Decimal
    Dim cTotalGlobalSI As Decimal

    Dim cTotalGlobal As Decimal
    Dim cDescuento As Decimal
    Dim cImporteDescontado As Decimal
    Dim cImpuestosRetenidos As Decimal
    Dim cImpuestosTrasladados As Decimal
    Dim cAportacionExcenta As Decimal
    Dim cValorEnPuntos As Decimal
    ''' <summary>
    ''' This Decimal is a separate field from the Boolean cPermiteFracciones two lines below; the
    ''' names differ only slightly, so check the type before assigning either.
    ''' </summary>
    Dim cPermitirFracciones As Decimal
    Dim cPorcentajeDeDescuento As Decimal
    Dim cPermiteFracciones As Boolean
    Dim cPermiteCambiarCantidad As Boolean
    Dim cPermiteCambiarImporte As Boolean
    Dim cPermiteCambiarDescripcion As Boolean
    ''' <summary>
    ''' Integer that starts at 0 until code sets a mode.
    ''' </summary>
    Dim ModoDeOperacion As Integer
    ''' <summary>
    ''' Declared with no bounds, so the array is Nothing until a ReDim or an assignment gives it
    ''' size; indexing it before then throws a NullReferenceException. The two dimensions are
    ''' accessed as ArrPrecios(row, column).
    ''' </summary>
    Dim ArrPrecios(,) As Object
    ''' <summary>
    ''' Same two-dimensional, unsized form as ArrPrecios, but of String, so numeric values stored
    ''' here must be converted when read.
    ''' </summary>
    Dim ArrImpRet(,) As String
    Dim ArrImpTra(,) As String
    ''' <summary>
    ''' One-dimensional and unsized until ReDim, so its length can be taken only after it is
    ''' allocated.
    ''' </summary>
    Dim ArrSubCliente() As Integer

    ''' <summary>
    ''' Both start at 0 until set.
    ''' </summary>
    Dim LimiteDeCredito As Decimal
    Dim Disponible As Decimal

    ''' <summary>
    ''' Defaults to False, so the control begins with no authorization recorded until code sets it.
    ''' </summary>
    Dim ModificacionAutorizada As Boolean

    ''' <summary>
    ''' With no As clause this field is typed Object and bound late, so member calls on it are
    ''' resolved at run time and fail then rather than at compile time.
    ''' </summary>
    Dim UltimoProducto

    ''' <summary>
    ''' These three Booleans default to False until code sets them.
    ''' </summary>
    Dim ImpresionPPLB As Boolean
    Dim ImprimirFacturaDirecta As Boolean
    Dim MostrarCodigoDeProducto As Boolean

    ''' <summary>
    ''' Declared as Integer rather than Boolean, so it can carry more than two states; it starts at
    ''' 0.
    ''' </summary>
    Dim FacturarModoPrueba As Integer

    'Variables de uso 
    Dim uv_Almacen As Integer
    ''' <summary>
    ''' Long rather than Integer, so it holds values past Integer.MaxValue (2,147,483,647) without
    ''' overflowing.
    ''' </summary>
    Dim uv_Operacion As Long
    Dim uv_MDPrecios As Boolean
    Dim uv_MCProducto As Boolean
    Dim uv_IPSugerido As Boolean

    '************************************************
    'Propiedades

    '*********************************


End Class
