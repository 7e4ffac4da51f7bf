Module mdlDefinicionesGlobales

    Public Const CeroPesos = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraCantidadEntera As String = "###,###,###,##0"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' HH is a 24-hour clock, so 15:04:05 shows as 15:04:05.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
End Module
