Module mdlDefinicionesGlobales

    Public Const CeroPesos = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraCantidadEntera As String = "###,###,###,##0"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' hh is a 12-hour clock, so 15:04:05 shows as 03:04:05.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "hh:mm:ss"
End Module
