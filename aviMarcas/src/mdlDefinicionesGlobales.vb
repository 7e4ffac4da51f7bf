''' <summary>
''' Shared constants giving the zero-amount text and the format masks for quantities, money, dates
''' and times.
''' </summary>
Module mdlDefinicionesGlobales

    ' Constantes
    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' Three fixed decimals with grouping: 1234.5 formats as 1,234.500.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraHoraHMS As String = "HH:mm:ss"

End Module
