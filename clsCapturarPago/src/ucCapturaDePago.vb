' Declares the state of a Windows Forms user control for entering a payment: its child controls,
' untyped working fields, column-index constants for a 30-column grid, and catalog arrays. The
' class is Partial and marked DesignerGenerated, so these members merge with any other
' declarations of ucCapturaDePago into one type. No field here has an initializer. Every array and
' Object field therefore starts as Nothing until code assigns it, and readers must allow for that
' before setup has run.
Imports clsProcGenerales
Imports evdeRia
Imports clsImprimirNotaDeCredito
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucCapturaDePago
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Standard designer container for components that need disposal; it stays Nothing until
    ''' something creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is declared WithEvents, so methods of this class can attach to its
    ''' events with Handles clauses. Assigning a new instance to the field moves those handlers from
    ''' the old control to the new one.
    ''' </summary>
    Friend WithEvents btnRegistrar As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtCambio As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtTotalDelPago As TextBox
    Friend WithEvents gbTotalAPagar As GroupBox
    Friend WithEvents lblVentaACredito As Label
    Friend WithEvents lblTotalEnPuntos As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTotalEnPuntos As TextBox
    Friend WithEvents txtTotalAPagar As TextBox
    ''' <summary>
    ''' The docking tab and its page fields use the ComponentOne C1.Win.C1Command types rather than
    ''' Windows Forms tab types.
    ''' </summary>
    Friend WithEvents TabFormasDePago As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tabMonedaNacional As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabVales As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabMonedaExtranjera As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabDocumentos As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabCreditoLocal As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabPuntos As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtImporteMN As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtPorcentajePorVales As TextBox
    Friend WithEvents txtValorAceptado As TextBox
    Friend WithEvents txtImporteEnVales As TextBox
    Friend WithEvents txtComisionPorVales As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtTipoDeMoneda As TextBox
    Friend WithEvents txtValorDeCambio As TextBox
    Friend WithEvents txtTotalME As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtImporteME As TextBox
    Friend WithEvents cboTiposDeMoneda As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Label28 As Label
    Friend WithEvents cboFormaDePago As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents dgvDocumentos As DataGridView
    Friend WithEvents btnIr As Button
    Friend WithEvents txtValorDeDocumento As TextBox
    Friend WithEvents btnBuscarNDC As Button
    Friend WithEvents btnLimpiarInstEmisora As Button
    Friend WithEvents cboInstEmisora As ComboBox
    Friend WithEvents txtSumaDocME As TextBox
    Friend WithEvents txtSumaDeNotasDeCredito As TextBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents dgvPagos As DataGridView
    Friend WithEvents txtPeriodoDeTiempo As TextBox
    Friend WithEvents pbSPEI As PictureBox
    Friend WithEvents pbLeerCEP As PictureBox
    Friend WithEvents ofd As OpenFileDialog
    Friend WithEvents pbOperacion As PictureBox
    Friend WithEvents Label16 As Label
    Friend WithEvents pbNumeroDeCuenta As PictureBox
    Friend WithEvents pbInstitucionFinanciera As PictureBox
    Friend WithEvents pbNotasDeCredito As PictureBox
    Friend WithEvents cboCuentaReceptora As ComboBox
    Friend WithEvents cboCuentaEmisora As ComboBox
    Friend WithEvents lblEmisor As Label
    Friend WithEvents lblReceptor As Label
    Friend WithEvents pbNumeroDeCuentaR As PictureBox
    Friend WithEvents cboExportacion As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents cboPeriodicidad As ComboBox
    Friend WithEvents lblPeriodicidad As Label
    Friend WithEvents cboMeses As ComboBox
    Friend WithEvents lblMeses As Label
    Friend WithEvents tabACuentaDeTerceros As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblPersonaFMACT As Label
    Friend WithEvents txtRegimenFiscalACT As TextBox
    Friend WithEvents btnBuscarRegimenACT As Button
    Friend WithEvents txtRegimenACT As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents pbAyudaCPACT As PictureBox
    Friend WithEvents btnValidarRFCACT As Button
    Friend WithEvents txtCodigoPostalACT As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents txtRFCACT As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents txtNombreACT As TextBox
    Friend WithEvents Label32 As Label
    ''' <summary>
    ''' These three text columns stand apart from the 30 column fields declared later, and no gd_
    ''' constant gives an index for them.
    ''' </summary>
    Friend WithEvents dgvPago As DataGridViewTextBoxColumn
    Friend WithEvents dgvFechaDePago As DataGridViewTextBoxColumn
    Friend WithEvents dgvValorDePago As DataGridViewTextBoxColumn
    Friend WithEvents dtpAPartirDe As DateTimePicker
    Friend WithEvents Label21 As Label
    Friend WithEvents cboTiposDeMonedaD As ComboBox
    Friend WithEvents Label25 As Label
    Friend WithEvents txtTipoDeMonedaD As TextBox
    Friend WithEvents lblValorDeCompra As Label
    Friend WithEvents txtValorDeCompraD As TextBox
    Friend WithEvents txtMoneda As TextBox
    Friend WithEvents txtSumaDocMN As TextBox
    ''' <summary>
    ''' The 30 fields from dgvFechaOperacion through dgvBorrar match the gd_FecOper through
    ''' gd_Borrar constants one to one by name and in declaration order. For example, dgvValor is
    ''' the 25th field and gd_RValor is 24. If cells are read through the constants, adding or
    ''' reordering columns means renumbering the constants to match.
    ''' </summary>
    Friend WithEvents dgvFechaOperacion As DataGridViewTextBoxColumn
    Friend WithEvents dgvHoraOperacion As DataGridViewTextBoxColumn
    Friend WithEvents dgvClaveSPEI As DataGridViewTextBoxColumn
    Friend WithEvents dgvTipoCadenaPago As DataGridViewTextBoxColumn
    Friend WithEvents dgvCertPago As DataGridViewTextBoxColumn
    Friend WithEvents dgvCadPago As DataGridViewTextBoxColumn
    Friend WithEvents dgvSelloPago As DataGridViewTextBoxColumn
    Friend WithEvents dgvDocumento As DataGridViewTextBoxColumn
    Friend WithEvents dgvFormaDePago As DataGridViewTextBoxColumn
    Friend WithEvents dgvDescFormaDePago As DataGridViewTextBoxColumn
    Friend WithEvents dgvNumDeInst As DataGridViewTextBoxColumn
    Friend WithEvents dgvInstitucion As DataGridViewTextBoxColumn
    Friend WithEvents dgvNombreEmisor As DataGridViewTextBoxColumn
    Friend WithEvents dgvRFCEmisor As DataGridViewTextBoxColumn
    Friend WithEvents dgvTipoDeCuentaEmisor As DataGridViewTextBoxColumn
    Friend WithEvents dgvCuentaEmisora As DataGridViewTextBoxColumn
    Friend WithEvents dgvNumInstReceptora As DataGridViewTextBoxColumn
    Friend WithEvents dgvInstitucionReceptora As DataGridViewTextBoxColumn
    Friend WithEvents dgvNombreReceptor As DataGridViewTextBoxColumn
    Friend WithEvents dgvRFCReceptor As DataGridViewTextBoxColumn
    Friend WithEvents dgvTipoDeCuentaReceptor As DataGridViewTextBoxColumn
    Friend WithEvents dgvCuentaReceptora As DataGridViewTextBoxColumn
    Friend WithEvents dgvConceptoReceptor As DataGridViewTextBoxColumn
    Friend WithEvents dgvIVAReceptor As DataGridViewTextBoxColumn
    Friend WithEvents dgvValor As DataGridViewTextBoxColumn
    Friend WithEvents dgvMonedaD As DataGridViewTextBoxColumn
    Friend WithEvents dgvTDCD As DataGridViewTextBoxColumn
    Friend WithEvents dgvValorConvertido As DataGridViewTextBoxColumn
    Friend WithEvents dgvReqValLoc As DataGridViewTextBoxColumn
    ''' <summary>
    ''' This is the only button column declared here; its matching index is gd_Borrar = 29, the last
    ''' column.
    ''' </summary>
    Friend WithEvents dgvBorrar As DataGridViewButtonColumn

    ''' <summary>
    ''' Public event typed by the SalirDePagosEventHandler delegate; a hosting form subscribes to it
    ''' with AddHandler or Handles.
    ''' </summary>
    Public Event SalirDePagos As SalirDePagosEventHandler

    ''' <summary>
    ''' Fields declared with no As clause are typed Object, so they accept any value and are
    ''' late-bound or converted when read. This form compiles only with Option Strict Off.
    ''' </summary>
    Private _taxId
    Private pRegimen

    Private pPeriodicidad
    Private pMeses
    Private pAño

    Private pMetodoDePago

    ''' <summary>
    ''' Two-dimensional Object arrays with no bounds given; they are Nothing until ReDim or an
    ''' assignment gives them dimensions, so calling GetUpperBound on one before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private pMonedaExtranjera(,) As Object

    Private pDocumentos(,) As Object

    Private pPagos(,) As Object

    ''' <summary>
    ''' The ACT suffix on these four fields is the same suffix used by tabACuentaDeTerceros and the
    ''' txt...ACT and btn...ACT controls.
    ''' </summary>
    Private pRFCACT
    Private pNombreACT
    Private pRegimenACT
    Private pDomicilioACT

    ''' <summary>
    ''' These seven fields follow the same names and order as gd_FecOper through gd_SelloPago,
    ''' columns 0 to 6.
    ''' </summary>
    Private FechaOperacion
    Private HoraOperacion
    Private ClaveSPEI
    Private TipoCadenaPago
    Private CertPago
    Private CadPago
    Private SelloPago

    ''' <summary>
    ''' The E and R prefixes on these fields match the prefixes of the gd_E constants (10 to 15) and
    ''' the gd_R constants (16 to 24).
    ''' </summary>
    Private EBanco
    Private ENombre
    Private ETipoCuenta
    Private ECuenta
    Private _payerTaxId

    Private RBanco
    Private RNombre
    Private RTipoCuenta
    Private RCuenta
    Private _receiverTaxId
    Private RConcepto
    Private RIVA
    Private RMontoPago

    ''' <summary>
    ''' Zero-based column indices running from 0 to 29 with no gaps, so each value equals a column's
    ''' position when columns are added in this order.
    ''' </summary>
    Private Const gd_FecOper As Integer = 0
    Private Const gd_HorOper As Integer = 1
    Private Const gd_CveSPEI As Integer = 2
    Private Const gd_TipoCadenaPago As Integer = 3
    Private Const gd_CertPago As Integer = 4
    Private Const gd_CadPago As Integer = 5
    Private Const gd_SelloPago As Integer = 6
    Private Const gd_Documento As Integer = 7
    Private Const gd_CveFormaPago As Integer = 8
    Private Const gd_FormaPago As Integer = 9
    Private Const gd_ENumInst As Integer = 10
    Private Const gd_ENomInst As Integer = 11
    Private Const gd_ENombre As Integer = 12
    Private Const gd_ERFC As Integer = 13
    Private Const gd_ETpoDeCta As Integer = 14
    Private Const gd_ECuenta As Integer = 15
    Private Const gd_RNumInst As Integer = 16
    Private Const gd_RNomInst As Integer = 17
    Private Const gd_RNombre As Integer = 18
    Private Const gd_RRFC As Integer = 19
    Private Const gd_RTpoDeCta As Integer = 20
    Private Const gd_RCuenta As Integer = 21
    Private Const gd_RConcepto As Integer = 22
    Private Const gd_RIVA As Integer = 23
    Private Const gd_RValor As Integer = 24

    ''' <summary>
    ''' These five follow the R group without a gap; gd_Borrar = 29 is the highest index.
    ''' </summary>
    Private Const gd_Moneda As Integer = 25
    Private Const gd_TipoDeCambio As Integer = 26
    Private Const gd_ValorEnMN As Integer = 27
    Private Const gd_ReqValLoc As Integer = 28
    Private Const gd_Borrar As Integer = 29

    ''' <summary>
    ''' gd_Columnas is a count, one more than gd_Borrar = 29. A loop For i = 0 To gd_Columnas - 1
    ''' visits each column once. Because VB bounds are inclusive, an array declared a(gd_Columnas -
    ''' 1) has exactly 30 slots, while a(gd_Columnas) would have 31.
    ''' </summary>
    Private Const gd_Columnas As Integer = 30

    ''' <summary>
    ''' Dynamic one-dimensional arrays that start as Nothing. ReDim sizes them and clears their
    ''' contents, so growing one without losing entries needs ReDim Preserve.
    ''' </summary>
    Private ArrFormaDePago() As String
    Private ArrBancarizado() As Integer
    Private ArrNumeroDeOperacion() As String
    Private ArrREMCtaOrd() As String
    Private ArrCtaOrd() As String
    Private ArrPatCtaOrd() As String
    Private ArrREMCtaBen() As String
    Private ArrCtaBen() As String
    Private ArrPatCtaBen() As String
    Private ArrTipoCadenaPago() As String
    Private ArrNomBcoEmiCtaOrdExt() As String
    Private ArrMetodoDePago() As String
    ''' <summary>
    ''' ReDim fills new Boolean slots with False and new Integer slots, as in ArrBancarizado, with
    ''' 0. A fresh slot therefore cannot be told apart from a stored False or 0.
    ''' </summary>
    Private ArrMetodoDePagoP() As Boolean
    Private ArrTerminacion() As String

    'Catálogos
    Private ArrBancos() As String
    Private ArrTCP() As String
    Private ArrTDM() As String
    ''' <summary>
    ''' Decimal arrays keep exact base-10 digits, so values stored here avoid the rounding of
    ''' Double.
    ''' </summary>
    Private ArrTDMVC() As Decimal
    Private ArrTDMVV() As Decimal
    ''' <summary>
    ''' New slots in these Integer arrays read as 0 after ReDim, the same as a stored 0.
    ''' </summary>
    Private ArrPDT() As Integer
    Private ArrIdxPTD() As Integer

    Private ArrCtaCli() As String
    Private ArrCtaEmp() As String
    ''' <summary>
    ''' These String arrays come in pairs that share a stem, with C and D suffixes. Nothing in the
    ''' declarations keeps the two arrays of a pair the same length, so code reading them in
    ''' parallel has to size both together.
    ''' </summary>
    Private ArrExportacionC() As String
    Private ArrExportacionD() As String
    Private ArrPeriodicidadC() As String
    Private ArrPeriodicidadD() As String
    Private ArrMesesC() As String
    Private ArrMesesD() As String

End Class
