Module mdlDefinicionesGlobales
    Public Const CeroPesos As String = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' HH is a 24-hour clock: 13:05:00 shows 13:05:00.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"

End Module
