Module mdlDefinicionesGlobales
    'Cantidades de dinero, con su signo, coma, y dos decimales
    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' The final 0 keeps a leading digit, so 0.5 shows as 0.500.
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    ''' <summary>
    ''' Separators follow the current culture; the $ is literal.
    ''' </summary>
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"

    'Fecha en formato de año-mes-día
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"

    'Hora en formato hora-minuto-segundo
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
End Module
