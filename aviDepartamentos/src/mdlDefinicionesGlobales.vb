''' <summary>
''' Public constants supply grouped number masks with three decimals for quantities and two for
''' currency, year-month-day and 24-hour time patterns, and a zero-amount string.
''' </summary>
Module mdlDefinicionesGlobales
#Region "Definicoiones de constantes Generales."

    Public Const CeroPesos As String = "$0.00"
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    Public Const MascaraHoraHMS As String = "HH:mm:ss"

#End Region
End Module
