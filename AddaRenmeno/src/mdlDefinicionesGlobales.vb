''' <summary>
''' Holds program-wide state and constants: the shared dialog reference, a flag for closing by
''' Escape, display masks for quantities, money, dates and times, and the gd_ column indices.
''' ArmarAddenda reads the first dimension of the detail grid by these indices, 0 through 8.
''' gd_Columnas gives that count of nine.
''' </summary>
Module mdlDefinicionesGlobales
    ''' <summary>
    ''' One shared dialog, replaced by each clsAddendaRenmeno constructor.
    ''' </summary>
    Public frmAM As frmAddaRenmeno

    Public CerrarPorEscape As Boolean = False
    '---------------------------------------------------------------------------
    '--- Constantes generales
    Public Const CeroPesos As String = "$0.00"

    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
    Public Const MascaraPuntos As String = "###,###,###,##0.00"

    Public Const gd_Secuencia As Integer = 0
    Public Const gd_Producto As Integer = 1
    Public Const gd_Descripcion As Integer = 2
    Public Const gd_Unidad As Integer = 3
    Public Const gd_Cantidad As Integer = 4
    Public Const gd_PrecioXUnidadSI As Integer = 5
    Public Const gd_PrecioXUnidad As Integer = 6
    Public Const gd_TotalSI As Integer = 7
    Public Const gd_Total As Integer = 8
    Public Const gd_Columnas As Integer = 9

End Module
