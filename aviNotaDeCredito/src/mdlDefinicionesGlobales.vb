' Shared format strings for money, percentages, quantities, dates and times, meant for .NET custom
' formatting.
Option Explicit On
Module mdlDefinicionesGlobales

    Public Const CeroPesos As String = "$0.00"
    Public Const MascaraPorcentaje As String = "###,###,###,##0.000000"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    ''' <summary>
    ''' Formats 1234.5 as $1,234.50; the zeros force a leading digit and two decimals.
    ''' </summary>
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraMonedaCS As String = "$###,###,###,##0.00"
    Public Const MascaraMonedaSS As String = "###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraHoraHMS As String = "HH:mm:ss"

End Module
