Module mdlDefinicionesGlobales
    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' 1234.5 shows as 1,234.500.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' hh gives 12-hour values, with no AM/PM shown.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "hh:mm:ss"

End Module
