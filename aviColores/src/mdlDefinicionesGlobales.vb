Module mdlDefinicionesGlobales
    Public Const CeroPesos As String = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' hh is a 12-hour clock without AM/PM: 13:05:00 shows 01:05:00.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "hh:mm:ss"

End Module
