''' <summary>
''' Holds public format masks for three-decimal grouped quantities, two-decimal dollar amounts,
''' year-month-day dates and hour-minute-second times, plus a zero-dollar text.
''' </summary>
Module mdlDefinicionesGlobales
    Public Const CeroPesos As String = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' HH gives 24-hour values.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"

End Module
