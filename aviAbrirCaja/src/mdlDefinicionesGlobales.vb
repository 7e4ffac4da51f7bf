''' <summary>
''' Shared format strings: quantities with three decimals, currency with two, year-month-day dates
''' and 24-hour times.
''' </summary>
Module mdlDefinicionesGlobales
  Public Const CeroPesos As String = "$0.00"
  Public Const MascaraCantidad As String = "###,###,###,##0.000"
  Public Const MascaraMoneda As String = "$###,###,###,##0.00"
  Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
  Public Const MascaraHoraHMS As String = "HH:mm:ss"
End Module
