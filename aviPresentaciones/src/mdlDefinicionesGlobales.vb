Module mdlDefinicionesGlobales
#Region "Formatos de Campos"
    ' Debe coincidir con la definicion del dominio "Moneda" de SERVIDOR
    Public Const CeroPesos As String = "$0.00"
    ' Debe coincidir con la definicion del dominio "Cantidad" de SERVIDOR
    Public Const MascaraCantidad As String = "###,###,###,##0.000"
    ' Debe coincidir con la definicion del dominio "PrecioUnitario" de SERVIDOR
    Public Const MascaraMoneda As String = "$###,###,###,##0.00"
    ''' <summary>
    ''' Year-month-day text sorts in the same order as the dates.
    ''' </summary>
    Public Const MascaraFechaAMD As String = "yyyy-MM-dd"
    ''' <summary>
    ''' "HH" is the 24-hour clock, so 13:05:09 shows as 13:05:09.
    ''' </summary>
    Public Const MascaraHoraHMS As String = "HH:mm:ss"
#End Region
End Module
