' Shared settings for payment capture: display masks, tab and grid column indices, a
' one-payment-versus-instalments pair of codes, and module-level objects any code in the project
' can read or replace.
Imports evdeRia.clsMantAlmacenes
Imports evdeRia.clsMantArticulos
Imports clsProcGenerales

Module mdlDefinicionesGlobales

    Public frmCapPag As frmCapturaDePago
    Public Const CeroPesos = "$0.00"
    Public Const MascaraCantidad = "###,###,###,##0.000"
    Public Const MascaraMoneda = "$###,###,###,##0.00"
    Public Const MascaraMonedaSS = "###,###,###,##0.00"
    Public Const MascaraFechaAMD = "yyyy-MM-dd"
    Public Const MascaraHoraHMS = "HH:mm:ss"
    Public Const MascaraPuntos = "###,###,###,##0.00"

    '/* Indices de los TAB de Captura */
    Public Const tab_ImporteMN = 0
    Public Const tab_ImporteEnVales = 1
    Public Const tab_MonedaExtranjera = 2
    Public Const tab_Documentos = 3
    Public Const tab_CreditoLocal = 4
    Public Const tab_Puntos = 5
    Public Const tab_ACT = 6

    ''' <summary>
    ''' Column indices for the currency grid; gdm_Elementos (6) is the column count, one past the
    ''' last index gdm_Borrar (5).
    ''' </summary>
    Public Const gdm_Moneda As Integer = 0
    Public Const gdm_NombreDeMoneda = 1
    Public Const gdm_Importe = 2
    Public Const gdm_TipoDeCambio = 3
    Public Const gdm_ValorMXN = 4
    Public Const gdm_Borrar As Integer = 5
    Public Const gdm_Elementos As Integer = 6

    ''' <summary>
    ''' gp_Columnas (3) is the column count, one past gp_Valor (2).
    ''' </summary>
    Public Const gp_Pago = 0
    Public Const gp_Fecha = 1
    Public Const gp_Valor = 2
    Public Const gp_Columnas As Integer = 3

    Public CerrarPorEscape As Boolean = False

    ''' <summary>
    ''' Jagged array with 501 slots (0 to 500), each holding a two-dimensional Object array that
    ''' stays Nothing until assigned.
    ''' </summary>
    Public cArrReceptor(500)(,) As Object
    ''' <summary>
    ''' Unlike the constants above, these are writable fields, so any code can change them.
    ''' </summary>
    Public mdp_Parcialidades = 0
    Public mdp_UnaSolaExhibicion = 1

    ''' <summary>
    ''' Single shared instances, used by every caller of this module.
    ''' </summary>
    Public oMantAlmacenes As New evdeRia.clsMantAlmacenes
    Public oMantClientes As New evdeRia.clsMantClientes

End Module
