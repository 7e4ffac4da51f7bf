' Declares the state of a partial Windows Forms user control derived from UserControl: the child
' controls it hosts, one public event, private working fields and public settings. The hosted
' pieces include a DataGridView with text columns and two button columns, a BackgroundWorker, a
' ProgressBar and a ToolTip. Every member here is a field, so each starts at its type default
' (Nothing, zero or False) until other code assigns it. The WithEvents declarations let procedures
' in any part of this partial class handle control events through Handles clauses.
Imports System.IO
Imports System.data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel

Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Imports clsVentas.clsNumDeSerie

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucCaja
    Inherits System.Windows.Forms.UserControl

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the assembly. WithEvents means
    ''' assigning a new instance to a field moves every Handles-bound handler onto that new
    ''' instance.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCotizacion As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarCotizacion As System.Windows.Forms.Button
    Friend WithEvents txtFechaDeCotizacion As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreDelCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCliente As System.Windows.Forms.Button
    Friend WithEvents pbFotografiaCliente As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The order of the column fields below does not set the grid's display order. That order comes
    ''' from the grid's Columns collection and each column's DisplayIndex.
    ''' </summary>
    Friend WithEvents dgvCaja As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents imgG3S As System.Windows.Forms.PictureBox
    Friend WithEvents cboSubCliente As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtListaDePrecios As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnF1 As System.Windows.Forms.Button
    Friend WithEvents btnF2 As System.Windows.Forms.Button
    Friend WithEvents btnF4 As System.Windows.Forms.Button
    Friend WithEvents btnF3 As System.Windows.Forms.Button
    Friend WithEvents btnF8 As System.Windows.Forms.Button
    Friend WithEvents btnF7 As System.Windows.Forms.Button
    Friend WithEvents btnF6 As System.Windows.Forms.Button
    Friend WithEvents btnF5 As System.Windows.Forms.Button
    Friend WithEvents btnDisminuye1 As System.Windows.Forms.Button
    Friend WithEvents btnIncrementa1 As System.Windows.Forms.Button
    Friend WithEvents txtAlarma As System.Windows.Forms.TextBox
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTotalAPagar As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtImpuestos As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDescuentoPorCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pbFotografiaProducto As System.Windows.Forms.PictureBox
    Friend WithEvents gbCaptura As System.Windows.Forms.GroupBox
    Friend WithEvents txtCaptura As System.Windows.Forms.TextBox
    Friend WithEvents gbPuntos As System.Windows.Forms.GroupBox
    Friend WithEvents txtPuntosAcumulados As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtPuntosXVenta1 and txtPuntosXVenta on the next line are two distinct controls. Code that
    ''' reads one does not see values written to the other.
    ''' </summary>
    Friend WithEvents txtPuntosXVenta1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPuntosXVenta As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalEnPuntos As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtDescuento As System.Windows.Forms.TextBox
    Friend WithEvents txtNumeroDeOperacion As System.Windows.Forms.TextBox
    Friend WithEvents chkProcesarManual As System.Windows.Forms.CheckBox
    Friend WithEvents chkMostrarDesgloseDePrecios As System.Windows.Forms.CheckBox
    Friend WithEvents cboPrecio As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNombreDelVendedor As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarVendedor As System.Windows.Forms.Button
    Friend WithEvents ttCotizacion As System.Windows.Forms.ToolTip
    Friend WithEvents btnRegistrar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtAportacionExcenta As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtProcesoDeCaptura As System.Windows.Forms.TextBox
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents txtAlmacen As System.Windows.Forms.TextBox
    Friend WithEvents txtOperacion As System.Windows.Forms.TextBox
    Friend WithEvents txtPorcentajeDeComision As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' DoWork of a BackgroundWorker runs on a thread-pool thread, so controls on this form must not
    ''' be read or written there. ProgressChanged and RunWorkerCompleted come back on the UI thread
    ''' when RunWorkerAsync is called from it, so UI updates belong in those handlers.
    ''' </summary>
    Friend WithEvents HiloSegundoPlano As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' The O-suffixed text boxes here are separate controls from the same-named boxes without the
    ''' suffix, such as txtTotalAPagar. Setting one does not change the other.
    ''' </summary>
    Friend WithEvents txtTotalAPagarO As System.Windows.Forms.TextBox
    Friend WithEvents txtAportacionExcentaO As System.Windows.Forms.TextBox
    Friend WithEvents txtImpuestosO As System.Windows.Forms.TextBox
    Friend WithEvents txtSubTotalO As System.Windows.Forms.TextBox
    Friend WithEvents txtDescuentoPorClienteO As System.Windows.Forms.TextBox
    Friend WithEvents txtPuntosXVentaO As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each DataGridViewTextBoxColumn field refers to one column object. Cell values are reached
    ''' through a row's Cells collection, by this column's Name or Index.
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
    ''' Clicks on these button columns do not raise events of their own. They arrive through the
    ''' grid's CellContentClick or CellClick, where e.ColumnIndex has to be compared with this
    ''' column's Index.
    ''' </summary>
    Friend WithEvents Modificar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Borrar As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtRenglones As System.Windows.Forms.TextBox
    Friend WithEvents imgBELTAVEL As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Handlers must match the delegate type declared in ucCotizador. RaiseEvent on this event does
    ''' nothing when no handler is subscribed.
    ''' </summary>
    Public Event txtTotalAPagarChange As ucCotizador.txtTotalAPagarChangeEventHandler

    Private EnviarMensajeRF As Integer
    ''' <summary>
    ''' dsInformacion and dsSAT stay Nothing until a DataSet is created and assigned. Reading their
    ''' Tables before that throws NullReferenceException.
    ''' </summary>
    Private dsInformacion As DataSet
    Private ClienteCargado As Boolean
    Private VendedorCargado As Boolean
    ''' <summary>
    ''' The reader and writer are kept as fields, so a stream opened through them stays open across
    ''' calls until it is closed or disposed explicitly.
    ''' </summary>
    Private objStreamWriter As StreamWriter
    Private objStreamReader As StreamReader
    Private dsSAT As DataSet
    Private TipoDeRelacionCFDI As String
    ''' <summary>
    ''' A two-dimensional Object array that is Nothing until it is dimensioned. UBound or indexing
    ''' before that throws, so callers need to check for Nothing first.
    ''' </summary>
    Private UUIDsRelacionados As Object(,)
    Private usoCFDIxCliente As String
    Private FacturarModoPrueba As Integer
    Private Addenda As String
    Private PMActivo As Boolean
    Private PMDescripcion As String
    Private PMRenglon As Integer
    ''' <summary>
    ''' The c-prefixed fields below form a single set of per-item working values. Each assignment
    ''' overwrites the previous item, so they hold only the most recent values written.
    ''' </summary>
    Private cNumeroDeRenglon As Integer
    Private cNumeroDeRegistro As Integer
    Private cProducto As String
    Private cClaveProdServ As String
    Private cDescripcion As String
    Private cCantidad As Decimal
    Private cUnidad As String
    Private cClaveUnidad As String
    Private cPrecioPorUnidad As Decimal
    Private cImpRetPU As Decimal
    Private cImpTraPU As Decimal
    Private cPrecioPorUnidadSI As Decimal
    Private cTotalGlobalSI As Decimal
    Private cTotalGlobal As Decimal
    Private cDescuento As Decimal
    Private cImporteDescontado As Decimal
    Private cNumeroDeSerie As String
    Private cImpuestosRetenidos As Decimal
    Private cImpuestosTrasladados As Decimal
    ''' <summary>
    ''' The outer array is allocated when the control is constructed, with indices 0 through 500, so
    ''' it has 501 slots. Each slot is a two-dimensional Object array that stays Nothing until
    ''' assigned. An index of 501 throws IndexOutOfRangeException.
    ''' </summary>
    Private cDetImpRet(500)(,) As Object
    Private cDetImpTra(500)(,) As Object
    Private cAportacionExcenta As Decimal
    Private cValorSignificativo As Integer
    Private cListaDePrecios As Integer
    Private cValorEnPuntos As Decimal
    ''' <summary>
    ''' cPermitirFracciones is a Decimal, while cPermiteFracciones three lines below is a Boolean.
    ''' They are separate fields, and assigning one leaves the other unchanged.
    ''' </summary>
    Private cPermitirFracciones As Decimal
    Private cTipoDeMoneda As String
    Private cPorcentajeDeDescuento As Decimal
    Private cPermiteFracciones As Boolean
    Private cPermiteCambiarCantidad As Boolean
    Private cPermiteCambiarImporte As Boolean
    Private cPermiteCambiarDescripcion As Boolean
    Private pFechaDePago As String
    Private pHoraDePago As String
    Private pExportacion As String
    ''' <summary>
    ''' Fields typed Object accept any value, and member access on them is late-bound, so type
    ''' mismatches surface only at run time.
    ''' </summary>
    Private pPeriodicidad As Object
    Private pMeses As Object
    Private pAño As Object
    Private pMetodoDePago As Object
    Private pImporteMN As Decimal
    Private pImporteEnVales As Decimal
    Private pValorAceptado As Decimal
    Private pComisionPorVales As Decimal
    Private pTotalME As Decimal
    ''' <summary>
    ''' The p-prefixed two-dimensional arrays (pMonedaExtranjera, pDocumentos, pPagos) are Nothing
    ''' until dimensioned, just like UUIDsRelacionados.
    ''' </summary>
    Private pMonedaExtranjera As Object(,)
    Private pAcumuladoDeNDC As Decimal
    Private pSumaDeNDC As Decimal
    Private pSumaDeDocumentos As Decimal
    Private pDocumentos As Object(,)
    Private pPagoInicial As Decimal
    Private pCantidadDeAbonos As Integer
    Private pSaldoACredito As Decimal
    Private pPeriodoDeTiempo As Integer
    Private pAPartirDe As Object
    Private pObservaciones As String
    Private pPagos As Object(,)
    Private pPuntosAcumulados As Decimal
    Private pPuntosRequeridos As Decimal
    Private pSaldoEnPuntos As Decimal
    Private pTotalDelPago As Decimal
    Private pCambio As Decimal
    Private pTotalEnPuntos As Decimal
    Private pCodigoDeFin As String
    ''' <summary>
    ''' This is the only private field with an initializer. It holds its string from construction
    ''' onward, while every other private field starts at its default.
    ''' </summary>
    Private Programa As String = "O"
    Private ModoDeOperacion As Integer
    ''' <summary>
    ''' ArrPrecios, ArrImpRet, ArrImpTra and ArrSubCliente are Nothing until allocated. Code that
    ''' loops over them must handle that state.
    ''' </summary>
    Private ArrPrecios As Object(,)
    Private ArrImpRet As String(,)
    Private ArrImpTra As String(,)
    Private ArrSubCliente As Integer()
    ''' <summary>
    ''' LimiteDeCredito and Disponible are Decimal, so amounts are stored without binary
    ''' floating-point rounding. Both start at zero.
    ''' </summary>
    Private LimiteDeCredito As Decimal
    Private Disponible As Decimal
    Private ModificacionAutorizada As Boolean
    Private UltimoProducto As Object
    Private ElementoCombo As Integer
    Private ImprimirTicket As Integer
    Private NotaMatriz As Integer
    Private ImpresionPPLB As Boolean
    Private ImprimirFacturaDirecta As Boolean
    Private MostrarCodigoDeProducto As Boolean
    Private RFCDemostracion As String
    Private CERDemostracion As String
    Private INFDemostracion As Boolean
    Private PersonaFoM As String
    Private RFCCliente As Object
    Private ClaveRegimenFiscal As Object
    Private RegimenFiscal As String
    ''' <summary>
    ''' uv_Operacion is a Long, while uv_Almacen and uv_Caja are Integer. Copying it into an Integer
    ''' overflows for values above Integer.MaxValue.
    ''' </summary>
    Private uv_Almacen As Integer
    Private uv_Caja As Integer
    Private uv_Operacion As Long
    Private uv_MDPrecios As Boolean
    Private uv_MCProducto As Boolean
    Private uv_IPSugerido As Boolean
    ''' <summary>
    ''' Both objects come from other assemblies. They are Nothing until instantiated, so calls
    ''' through them must follow their creation.
    ''' </summary>
    Private oCapturarPago As clsCapturarPago.clsCapturaDePago
    Private oAddendaRenmeno As AddaRenmeno.clsAddendaRenmeno

    ''' <summary>
    ''' The public fields are plain settings with no property logic. A host writes them directly,
    ''' and nothing reacts when they change, so code that depends on them has to run after they are
    ''' set.
    ''' </summary>
    Public pAlmacen As Integer
    Public pCaja As Integer
    Public pServidor As String
    Public pBaseDeDatos As String
    Public pNombreDeUsuario As String
    Public pManejaSistemaDePuntos As Boolean
    Public pVersionDeDemostracion As Boolean
    Public pImprimirHojaOTicket As String
    Public pUsuario As String
    Public pPassword As String
    Public pWSLocal As Boolean
    Public pPrefijo As String
    Public pRutaDeReportes As String
    ''' <summary>
    ''' Int32 is the same type as Integer in Visual Basic.
    ''' </summary>
    Public pVigenciaDeCotizacionesEnDias As Int32
    ''' <summary>
    ''' Without an As clause, pRFCAlmacen and pCERAlmacen on the next line are typed Object. The
    ''' language allows this only with Option Strict Off, and any use of them is late-bound.
    ''' </summary>
    Public pRFCAlmacen
    Public pCERAlmacen
    Public pTicket5880 As Boolean
    ''' <summary>
    ''' pClienteGenerico defaults to zero until the host assigns it.
    ''' </summary>
    Public pClienteGenerico As Integer
    Public pIVAEnTodosLosProductos As Boolean
    Public pVersionFactura As String


End Class
