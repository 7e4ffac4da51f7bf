''' <summary>
''' Shared format masks for quantities, currency, dates and times, plus a zero-currency display
''' constant.
''' </summary>
Module mdlDefinicionesGlobales
    Public Const CeroPesos = "$0.00"
    Public Const MascaraCantidad = "###,###,###,##0.000"
    Public Const MascaraMoneda = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD = "yyyy-MM-dd"
    Public Const MascaraHoraHMS = "HH:mm:ss"
End Module
