''' <summary>
''' Holds shared .NET format masks for money, quantities, dates and times, plus a zero-amount text.
''' </summary>
Module mdlDefinicionesGlobales
    Public Const CeroPesos As String = "$0.00"
    ''' <summary>
    ''' Three decimals with a kept leading zero, e.g. 1234.5 formats as "1,234.500".
    ''' </summary>
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' HH gives a 24-hour clock, so 3 PM shows as 15:00:00.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
End Module
