Imports System.Data.SqlClient
Imports evdeRia
Partial Public Class ucCapturaDePago
    Inherits System.Windows.Forms.UserControl

#Region "Declaraciones"

    'Propiedades del objeto.
    Private pServidor As String = ""
    ''' <summary>
    ''' Together with pServidor, this is passed to the database lookups, such as ConsultaDatosBanco
    ''' when an emitting bank is chosen and ConsultaCuentasFinancieras in btnInstitucion_Click, so
    ''' both must be set before those handlers run.
    ''' </summary>
    Private pBaseDeDatos As String = ""
    ''' <summary>
    ''' The shown code compares this only with "P". That value adds the confirmation prompt in
    ''' btnRegistrar_Click and lets a confirmed shortfall end as NORMAL.
    ''' </summary>
    Private pTipoDeDocumento As String = ""
    Private pEmpresa As Integer = 0
    Private pCliente As Integer = 0
    Private pAlmacen As Integer = 0
    Private pCaja As Integer = 0
    Private pOperacion As Long = 0
    Private pSecuencia As Integer = 0
    Private pTotalEnPuntos As Decimal = 0D
    Private pTotalAPagar As Decimal = 0D
    Private pMoneda As String = ""
    Private pNombreDeUsuario As String = ""
    Private pManejaSistemaDePuntos As Boolean = False
    ''' <summary>
    ''' Defaults to "T" when the host never sets ImprimirTicket.
    ''' </summary>
    Private pImprimirTicket As String = "T"
    Private pMostrarCreditoLocal As Boolean = True
    ''' <summary>
    ''' Stored as text, the date as "yyyy-MM-dd" and the time as "HH:mm:ss", and filled only when
    ''' Registrar ends with a code other than ERROR.
    ''' </summary>
    Private pFechaDePago As String = ""
    Private pHoraDePago As String = ""
    ''' <summary>
    ''' btnRegistrar_Click fills this from ArrExportacionC at the index selected in cboExportacion.
    ''' </summary>
    Private pExportacion As String = ""

    ''' <summary>
    ''' This field and the amount fields below are copied from their text boxes in
    ''' btnRegistrar_Click, and text that is not numeric becomes 0.
    ''' </summary>
    Private pImporteMN As Decimal = 0D
    Private pImporteEnVales As Decimal = 0D
    Private pValorAceptado As Decimal = 0D
    Private pComisionPorVales As Decimal = 0D
    Private pTotalME As Decimal = 0D
    Private pAcumuladoDeNDC As Decimal = 0D
    Private pSumaDeNDC As Decimal = 0D
    Private pSumaDeDocumentos As Decimal = 0D
    Private pSaldoACredito As Decimal = 0D
    Private pObservaciones As String = ""
    Private pPagoInicial As Decimal = 0D
    Private pPeriodoDeTiempo As Integer = 0
    ''' <summary>
    ''' This field is declared as Object but starts as an empty string rather than Nothing, so a
    ''' check for Nothing will not detect that it is unset.
    ''' </summary>
    Private pAPartirDe As Object = ""
    ''' <summary>
    ''' Exposed as CantidadDeAbonos. It counts the initial payment as one more payment, so 2
    ''' instalments plus an initial payment give 3.
    ''' </summary>
    Private pNumeroDePagos As Integer = 0
    Private pPuntosAcumulados As Decimal = 0D
    Private pPuntosRequeridos As Decimal = 0D
    Private pSaldoEnPuntos As Decimal = 0D

    ''' <summary>
    ''' Copied from txtTotalDelPago on Registrar, and reset to 0 by the Disposed handler when
    ''' Registrar was never clicked.
    ''' </summary>
    Private pTotalDelPago As Decimal = 0D
    Private pCambio As Decimal = 0D
    ''' <summary>
    ''' This field starts as "CANCELADO" and keeps that value unless another path assigns it.
    ''' </summary>
    Private pCodigoDeFin As String = "CANCELADO"

    ''' <summary>
    ''' Recalculated whenever txtSumaDocME changes. When credit notes have been accumulated,
    ''' btnRegistrar_Click reads it to choose GNDC and skip the shortfall check.
    ''' </summary>
    Private GenerarNDC As Boolean = False
    ''' <summary>
    ''' Set True when the chosen emitting bank's "Requiere validacion local" column is true.
    ''' btnIr_Click stores it in each document row as 1 or 0 under gd_ReqValLoc.
    ''' </summary>
    Private IntroduciendoNDC As Boolean = False
    ''' <summary>
    ''' Set True as soon as the PPD balance check passes, even if a later check exits Registrar. The
    ''' Disposed handler then keeps the end code and total instead of resetting them.
    ''' </summary>
    Private ClickEnRegistrar As Boolean = False
    ''' <summary>
    ''' While this is True, the TextChanged and ValueChanged handlers that check for it do no
    ''' validation, summing or recalculation, so filling the controls does not fire calculations
    ''' midway.
    ''' </summary>
    Private Cargando As Boolean = True
    Private Bancarizado As Boolean = False
    ''' <summary>
    ''' When True, btnIr_Click copies the payment-receipt fields into the new document row. It then
    ''' clears this flag, so each receipt goes into one row.
    ''' </summary>
    Private SPEI As Boolean = False

    Private Emisor As Integer = 0
    Private EmisorDeNDC As String = ""
    ''' <summary>
    ''' Declaring the array with 30 gives 31 slots, indexed 0 to 30.
    ''' </summary>
    Private ArrCamposGrid(30) As String
    Private Registro As Integer = 0

    'Para el SPEI


    'Instanciaciones de objetos
    Private oProcGenerales As clsProcGenerales.clsProcGenerales = New clsProcGenerales.clsProcGenerales
    Private oMantFormasDePago As clsMantFormasDePago = New clsMantFormasDePago
    Private oMantMetodosDePago As clsMantMetodosDePago = New clsMantMetodosDePago
    Private oConsBancos As clsConsBancos = New clsConsBancos
    Private oConsTCP As clsConsTpoCadenaPago = New clsConsTpoCadenaPago
    Private oConsTDM As clsConsTpoDeMoneda = New clsConsTpoDeMoneda
    Private oConsPDT As clsConsPerTiempo = New clsConsPerTiempo
    ''' <summary>
    ''' ConsultaDatosBanco returns a reader that the emitting-bank handler reads once and closes.
    ''' </summary>
    Private oMantBancos As clsMantBancos = New clsMantBancos
    Private oMantNDC As clsMantNotasDeCredito = New clsMantNotasDeCredito
    Private oMantAlmacen As clsMantAlmacenes = New clsMantAlmacenes
    Private oConsSAT As clsConsCatSAT = New clsConsCatSAT
    Private _creditNoteReport As clsImprimirNotaDeCredito.clsImprimirNotaDeCredito = New clsImprimirNotaDeCredito.clsImprimirNotaDeCredito
#End Region

#Region "Propiedades"
    ' Entradas: el anfitrión (clsCapturaDePago) las da antes de InicializarElFormulario; TotalAPagar y
    ' TotalEnPuntos después, porque LimpiarCampos deja sus cajas en cero.
    WriteOnly Property Servidor() As String
        Set(ByVal Part As String)
            pServidor = Part
        End Set
    End Property
    WriteOnly Property BaseDeDatos() As String
        Set(ByVal Part As String)
            pBaseDeDatos = Part
        End Set
    End Property
    WriteOnly Property TipoDeDocumento() As String
        Set(ByVal Part As String)
            pTipoDeDocumento = Part
        End Set
    End Property
    WriteOnly Property Empresa() As Integer
        Set(ByVal Part As Integer)
            pEmpresa = Part
        End Set
    End Property
    WriteOnly Property Cliente() As Integer
        Set(ByVal Part As Integer)
            pCliente = Part
        End Set
    End Property
    WriteOnly Property Almacen() As Integer
        Set(ByVal Part As Integer)
            pAlmacen = Part
        End Set
    End Property
    WriteOnly Property Caja() As Integer
        Set(ByVal Part As Integer)
            pCaja = Part
        End Set
    End Property
    WriteOnly Property Operacion() As Long
        Set(ByVal Part As Long)
            pOperacion = Part
        End Set
    End Property
    WriteOnly Property Secuencia() As Integer
        Set(ByVal Part As Integer)
            pSecuencia = Part
        End Set
    End Property
    WriteOnly Property NombreDeUsuario() As String
        Set(ByVal Part As String)
            pNombreDeUsuario = Part
        End Set
    End Property
    WriteOnly Property ManejaSistemaDePuntos() As Boolean
        Set(ByVal Part As Boolean)
            pManejaSistemaDePuntos = Part
        End Set
    End Property
    WriteOnly Property ImprimirTicket() As String
        Set(ByVal Part As String)
            pImprimirTicket = Part
        End Set
    End Property
    Property TotalAPagar() As Decimal
        Get
            TotalAPagar = pTotalAPagar
        End Get
        Set(ByVal Part As Decimal)
            pTotalAPagar = Part
            ' The mask groups thousands and always shows two decimals, so 1234.5 shows as
            ' "1,234.50" and 0.5 as "0.50". Registrar compares against this text, not against the
            ' field.
            txtTotalAPagar.Text = Format(Part, "###,###,###,##0.00")
        End Set
    End Property
    Property TotalEnPuntos() As Decimal
        Get
            TotalEnPuntos = pTotalEnPuntos
        End Get
        Set(ByVal Part As Decimal)
            pTotalEnPuntos = Part
            ' The points total uses the MascaraPuntos mask instead of the currency mask used for
            ' TotalAPagar.
            txtTotalEnPuntos.Text = Format(Part, MascaraPuntos)
        End Set
    End Property

    ' Salidas: btnRegistrar_Click las llena antes de lanzar SalirDePagos.
    ReadOnly Property CodigoDeFin() As String
        Get
            CodigoDeFin = pCodigoDeFin
        End Get
    End Property
    ReadOnly Property FechaDePago() As String
        Get
            FechaDePago = pFechaDePago
        End Get
    End Property
    ReadOnly Property HoraDePago() As String
        Get
            HoraDePago = pHoraDePago
        End Get
    End Property
    ReadOnly Property MetodoDePago() As Object
        Get
            ' Holds the entry of ArrMetodoDePago at the selected index of cboMetodoDePago, such as
            ' "PPD", and is set only when Registrar does not end in ERROR.
            MetodoDePago = pMetodoDePago
        End Get
    End Property
    ReadOnly Property ImporteMN() As Decimal
        Get
            ImporteMN = pImporteMN
        End Get
    End Property
    ReadOnly Property ImporteEnVales() As Decimal
        Get
            ImporteEnVales = pImporteEnVales
        End Get
    End Property
    ReadOnly Property ValorAceptado() As Decimal
        Get
            ValorAceptado = pValorAceptado
        End Get
    End Property
    ReadOnly Property ComisionPorVales() As Decimal
        Get
            ComisionPorVales = pComisionPorVales
        End Get
    End Property
    ReadOnly Property TotalME() As Decimal
        Get
            TotalME = pTotalME
        End Get
    End Property
    ReadOnly Property MonedaExtranjera() As Object(,)
        Get
            ' Indexed as (column, row), the reverse of the grid's order, with columns 0 to 4 of
            ' dgvFormaDePagoME. For example, two currency rows give a 5 by 2 array.
            MonedaExtranjera = pMonedaExtranjera
        End Get
    End Property
    ReadOnly Property AcumuladoDeNDC() As Decimal
        Get
            AcumuladoDeNDC = pAcumuladoDeNDC
        End Get
    End Property
    ReadOnly Property SumaDeNDC() As Decimal
        Get
            SumaDeNDC = pSumaDeNDC
        End Get
    End Property
    ReadOnly Property SumaDeDocumentos() As Decimal
        Get
            SumaDeDocumentos = pSumaDeDocumentos
        End Get
    End Property
    ReadOnly Property Documentos() As Object(,)
        Get
            ' Indexed as (column, row) with gd_Columnas columns. Only columns 0 to gd_Borrar are
            ' filled, and any later columns stay Nothing.
            Documentos = pDocumentos
        End Get
    End Property
    ReadOnly Property PagoInicial() As Decimal
        Get
            PagoInicial = pPagoInicial
        End Get
    End Property
    ReadOnly Property CantidadDeAbonos() As Integer
        Get
            CantidadDeAbonos = pNumeroDePagos
        End Get
    End Property
    ReadOnly Property SaldoACredito() As Decimal
        Get
            SaldoACredito = pSaldoACredito
        End Get
    End Property
    ReadOnly Property PeriodoDeTiempo() As Integer
        Get
            PeriodoDeTiempo = pPeriodoDeTiempo
        End Get
    End Property
    ReadOnly Property APartirDe() As Object
        Get
            ' Either a "yyyy-MM-dd" string or DBNull.Value when there are no payments, so callers
            ' must handle both types.
            APartirDe = pAPartirDe
        End Get
    End Property
    ReadOnly Property Observaciones() As String
        Get
            Observaciones = pObservaciones
        End Get
    End Property
    ReadOnly Property Pagos() As Object(,)
        Get
            ' Row gp_Pago holds the payment number, gp_Fecha the date and gp_Valor the amount.
            ' With an initial payment, slot 0 holds it and grid row n moves to slot n + 1.
            Pagos = pPagos
        End Get
    End Property
    ReadOnly Property PuntosAcumulados() As Decimal
        Get
            PuntosAcumulados = pPuntosAcumulados
        End Get
    End Property
    ReadOnly Property PuntosRequeridos() As Decimal
        Get
            PuntosRequeridos = pPuntosRequeridos
        End Get
    End Property
    ReadOnly Property SaldoEnPuntos() As Decimal
        Get
            SaldoEnPuntos = pSaldoEnPuntos
        End Get
    End Property
    ReadOnly Property TotalDelPago() As Decimal
        Get
            ' Stays 0 when the control is disposed without a Registrar click, so a cancelled
            ' capture reports nothing paid.
            TotalDelPago = pTotalDelPago
        End Get
    End Property
    ReadOnly Property Cambio() As Decimal
        Get
            ' Can be negative when the payment falls short, as the red colour in
            ' txtCambio_TextChanged shows.
            Cambio = pCambio
        End Get
    End Property
#End Region

    ''' <summary>
    ''' InitializeComponent builds the designer controls, so it must run before anything uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose call. The field stays Nothing
            ' when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
