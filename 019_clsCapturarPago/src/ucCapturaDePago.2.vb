Imports System.Data.SqlClient
Imports evdeRia
Partial Public Class ucCapturaDePago
    Inherits System.Windows.Forms.UserControl

#Region "Declaraciones"

    'Propiedades del objeto.
    Private pServidor As String = ""
    Private pBaseDeDatos As String = ""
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
    Private pImprimirTicket As String = "T"
    Private pMostrarCreditoLocal As Boolean = True
    Private pFechaDePago As String = ""
    Private pHoraDePago As String = ""
    Private pExportacion As String = ""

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
    Private pNumeroDePagos As Integer = 0
    Private pPuntosAcumulados As Decimal = 0D
    Private pPuntosRequeridos As Decimal = 0D
    Private pSaldoEnPuntos As Decimal = 0D

    Private pTotalDelPago As Decimal = 0D
    Private pCambio As Decimal = 0D
    ''' <summary>
    ''' This field starts as "CANCELADO" and keeps that value unless another path assigns it.
    ''' </summary>
    Private pCodigoDeFin As String = "CANCELADO"

    Private GenerarNDC As Boolean = False
    Private IntroduciendoNDC As Boolean = False
    Private ClickEnRegistrar As Boolean = False
    Private Cargando As Boolean = True
    Private Bancarizado As Boolean = False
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
    Private oMantBancos As clsMantBancos = New clsMantBancos
    Private oMantNDC As clsMantNotasDeCredito = New clsMantNotasDeCredito
    Private oMantAlmacen As clsMantAlmacenes = New clsMantAlmacenes
    Private oConsSAT As clsConsCatSAT = New clsConsCatSAT
    Private _creditNoteReport As clsImprimirNotaDeCredito.clsImprimirNotaDeCredito = New clsImprimirNotaDeCredito.clsImprimirNotaDeCredito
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
